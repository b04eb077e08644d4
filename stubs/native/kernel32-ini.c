/* Stand-in for the kernel32.dll INI-file calls the agent desktop declares (modCommon.vb):
 * GetPrivateProfileStringW and WritePrivateProfileStringA. They read and write real INI files.
 * VB's Declare passes each ByVal String as VBByRefStr, which Mono marshals as a UTF-8 char* in both
 * directions whatever the Declare's charset (Unicode included): the returned buffer holds as many
 * bytes as the VB string had characters, and is read back as UTF-8. Backslashes in paths are
 * taken as '/', and a file name that differs only in case from one on disk (smartcall.ini,
 * SmartCall.ini) is found. Files are kept as UTF-8; a new key goes at the end of its section.
 * ComnIODS.c includes this file for its INI reads (ini_get). */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <dirent.h>

/* copies s into ret (room for size bytes with the terminator), cut at a UTF-8 character boundary;
 * returns the copy's length in UTF-16 units, the count VB's Left() takes */
static int copyout(const char *s, char *ret, int size)
{
    int n = 0, units = 0;
    while (s[n]) {
        unsigned char c = (unsigned char)s[n];
        int len = c < 0x80 ? 1 : c >= 0xF0 ? 4 : c >= 0xE0 ? 3 : c >= 0xC0 ? 2 : 1;
        if (n + len > size - 1) break;
        n += len;
        units += len == 4 ? 2 : 1;
    }
    memcpy(ret, s, n);
    ret[n] = 0;
    return units;
}

/* Windows path -> POSIX path; the last part is matched case-insensitively when not found as is */
static char *mappath(const char *win)
{
    char *p = strdup(win), *slash, *q;
    DIR *d;
    struct dirent *e;
    FILE *f;
    for (q = p; *q; q++) if (*q == '\\') *q = '/';
    if ((f = fopen(p, "rb")) != NULL) { fclose(f); return p; }
    slash = strrchr(p, '/');
    if (slash) *slash = 0;
    d = opendir(slash ? (*p ? p : "/") : ".");
    if (slash) *slash = '/';
    if (!d) return p;
    while ((e = readdir(d)) != NULL) {
        if (strcasecmp(e->d_name, slash ? slash + 1 : p) == 0) {
            strcpy(slash ? slash + 1 : p, e->d_name);
            break;
        }
    }
    closedir(d);
    return p;
}

static char *readall(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *b;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    b = malloc(n + 1);
    n = (long)fread(b, 1, n, f);
    b[n] = 0;
    fclose(f);
    if ((unsigned char)b[0] == 0xEF && (unsigned char)b[1] == 0xBB && (unsigned char)b[2] == 0xBF)
        memmove(b, b + 3, n - 2);
    return b;
}

/* trims blanks at both ends in place */
static char *trim(char *s)
{
    char *e;
    while (*s == ' ' || *s == '\t') s++;
    e = s + strlen(s);
    while (e > s && (e[-1] == ' ' || e[-1] == '\t' || e[-1] == '\r' || e[-1] == '\n')) *--e = 0;
    return s;
}

/* "[name]" line -> name (trimmed), else NULL */
static char *section_of(char *line)
{
    char *s = trim(line), *e;
    if (*s != '[') return NULL;
    e = strchr(s, ']');
    if (!e) return NULL;
    *e = 0;
    return trim(s + 1);
}

/* finds the value of key in section; returns a malloc'd copy or NULL */
static char *ini_get(const char *file, const char *sect, const char *key)
{
    char *text = readall(file), *line, *next, *val = NULL;
    int in = 0;
    if (!text) return NULL;
    for (line = text; line && !val; line = next) {
        char buf[4096], *s, *eq;
        next = strchr(line, '\n');
        snprintf(buf, sizeof buf, "%.*s", next ? (int)(next - line) : (int)strlen(line), line);
        if (next) next++;
        if ((s = section_of(buf)) != NULL) { in = strcasecmp(s, sect) == 0; continue; }
        s = trim(buf);
        if (!in || *s == ';' || !(eq = strchr(s, '='))) continue;
        *eq = 0;
        if (strcasecmp(trim(s), key) == 0) {
            char *v = trim(eq + 1);
            size_t n = strlen(v);
            if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) { v[n - 1] = 0; v++; }
            val = strdup(v);
        }
    }
    free(text);
    return val;
}

int GetPrivateProfileStringW(const char *app, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char *path, *v = NULL;
    int n;
    if (!ret || size <= 0) return 0;
    if (app && key && file) {
        path = mappath(file);
        v = ini_get(path, app, key);
        free(path);
    }
    if (v) {
        n = copyout(v, ret, size);
        free(v);
    } else if (def) {
        char *d = strdup(def);
        n = copyout(trim(d), ret, size);
        free(d);
    } else n = copyout("", ret, size);
    return n;
}

/* sets key=value in section (value NULL: removes the key; key NULL: removes the section) */
int WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file)
{
    char *path, *text, *line, *next;
    FILE *out;
    int in = 0, done = 0, blanks = 0;
    if (!app || !file) return 0;
    path = mappath(file);
    text = readall(path);
    out = fopen(path, "wb");
    free(path);
    if (!out) { free(text); return 0; }
    for (line = text; line && *line; line = next) {
        char buf[4096], *s, *eq;
        int len;
        next = strchr(line, '\n');
        len = next ? (int)(next - line) : (int)strlen(line);
        if (next) next++;
        snprintf(buf, sizeof buf, "%.*s", len, line);
        if (*trim(buf) == 0 && !(in && !key)) { blanks++; continue; }
        snprintf(buf, sizeof buf, "%.*s", len, line);
        if ((s = section_of(buf)) != NULL) {
            if (in && !done && key && val) { fprintf(out, "%s=%s\r\n", key, val); done = 1; }
            in = strcasecmp(s, app) == 0;
            if (in && !key) { blanks = 0; continue; }
        } else if (in) {
            if (!key) continue;
            snprintf(buf, sizeof buf, "%.*s", len, line);
            s = trim(buf);
            if (*s != ';' && (eq = strchr(s, '=')) != NULL) {
                *eq = 0;
                if (strcasecmp(trim(s), key) == 0) {
                    for (; blanks; blanks--) fputs("\r\n", out);
                    if (val && !done) fprintf(out, "%s=%s\r\n", key, val);
                    done = 1;
                    continue;
                }
            }
        }
        for (; blanks; blanks--) fputs("\r\n", out);
        fwrite(line, 1, len, out);
        if (next) fputc('\n', out);
    }
    if (key && val && !done) {
        if (text && *text && text[strlen(text) - 1] != '\n' && !blanks) fputs("\r\n", out);
        if (!in) fprintf(out, "%s[%s]\r\n", blanks ? "\r\n" : "", app);
        fprintf(out, "%s=%s\r\n", key, val);
    }
    fclose(out);
    free(text);
    return 1;
}
