/* Stand-in for the vendor logger StdLogFile.dll the agent desktop declares (modUtil.vb):
 * CreateLogFile(path, name) opens <path>/<name>.log (backslashes taken as '/', folder made if
 * missing), HeaderLogFile(text) writes a header line, LogFile(...) writes one timestamped line
 * when nLevel <= nMaxLevel. Strings come as UTF-8 (Declare Ansi under Mono). Without an open log
 * file a line is dropped. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <sys/time.h>
#include <sys/stat.h>

static FILE *logf;

static char *mapslash(const char *s)
{
    char *p = strdup(s ? s : ""), *q;
    for (q = p; *q; q++) if (*q == '\\') *q = '/';
    return p;
}

void CreateLogFile(const char *strPath, const char *strFile)
{
    char *dir = mapslash(strPath), *name = mapslash(strFile), *full;
    size_t n = strlen(dir);
    if (n && dir[n - 1] == '/') dir[--n] = 0;
    mkdir(n ? dir : ".", 0777);
    full = malloc(n + strlen(name) + 8);
    sprintf(full, "%s/%s.log", n ? dir : ".", name);
    if (logf) fclose(logf);
    logf = fopen(full, "a");
    free(dir); free(name); free(full);
}

void HeaderLogFile(const char *strFormat)
{
    if (!logf) return;
    fprintf(logf, "%s\n", strFormat ? strFormat : "");
    fflush(logf);
}

void LogFile(int nMaxLevel, int nLevel, const char *strType, const char *strErrCode, const char *strKey,
             const char *strFileName, int nLineNum, const char *strFormat)
{
    struct timeval tv;
    struct tm tm;
    if (!logf || nLevel > nMaxLevel) return;
    gettimeofday(&tv, NULL);
    localtime_r(&tv.tv_sec, &tm);
    fprintf(logf, "%04d-%02d-%02d %02d:%02d:%02d.%03d [%s]", tm.tm_year + 1900, tm.tm_mon + 1, tm.tm_mday,
            tm.tm_hour, tm.tm_min, tm.tm_sec, (int)(tv.tv_usec / 1000), strType ? strType : "");
    if (strErrCode && *strErrCode) fprintf(logf, " (%s)", strErrCode);
    if (strKey && *strKey) fprintf(logf, " %s", strKey);
    if (strFileName && *strFileName) fprintf(logf, " %s:%d", strFileName, nLineNum);
    fprintf(logf, " %s\n", strFormat ? strFormat : "");
    fflush(logf);
}
