/* Stand-in for the vendor's ComnIODS library (ComnIODS.dll) that the campaign server programs 005, 006,
 * 010 and 011 call: shared memory by key (a file <IODS_SHM_DIR or /dev/shm>/iods-<key>.shm that every
 * program maps MAP_SHARED), INI reading, the database logon handed on to unixODBC (libodbc.so.2), and
 * the small IODS helpers the programs call (FindAgtID, tbncopy, ComnRTrim).
 * Written from the callers; every table has an 8-byte header whose int at offset 4 is the used count. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <fcntl.h>
#include <unistd.h>
#include <time.h>
#include <dlfcn.h>
#include <sys/mman.h>
#include <sys/stat.h>

/* shared memory keys and record sizes, as the programs' Defs files declare them */
#define SHM_KEY_IODS_CAMP  0x5001
#define SHM_KEY_IODS_DEV   0x5003
#define IODSDEV_SIZE       835

int ComnGetSharedMemory(int key, char **addr, int size, int flag)
{
    char path[512];
    struct stat st;
    const char *dir = getenv("IODS_SHM_DIR");
    int fd;
    size_t len;
    void *p;

    snprintf(path, sizeof path, "%s/iods-%d.shm", dir && *dir ? dir : "/dev/shm", key);
    fd = open(path, O_RDWR | (size > 0 ? O_CREAT : 0), 0666);
    if (fd < 0)
        return -1;
    if (fstat(fd, &st) != 0 || (st.st_size < size && ftruncate(fd, size) != 0)) {
        close(fd);
        return -1;
    }
    len = st.st_size > size ? (size_t)st.st_size : (size_t)size;
    p = len ? mmap(NULL, len, PROT_READ | PROT_WRITE, MAP_SHARED, fd, 0) : MAP_FAILED;
    close(fd);
    if (p == MAP_FAILED)
        return -1;
    *addr = (char *)p;
    return 0;
}

/* ---- INI files, read by the kernel32 stand-in's ini_get ([section] key=value, names without case) ---- */
#include "kernel32-ini.c"

int ComnGetPrivateProfileString(const char *sect, const char *key, const char *def, char *out, int size, const char *file)
{
    char *v;
    if (size <= 0)
        return 0;
    v = ini_get(file, sect, key);
    snprintf(out, size, "%s", v ? v : def ? def : "");
    free(v);
    return (int)strlen(out);
}

int ComnGetPrivateProfileInt(const char *sect, const char *key, int def, const char *file)
{
    char *v = ini_get(file, sect, key);
    int n = v ? atoi(v) : def;
    free(v);
    return n;
}

/* ---- database logon through unixODBC ---- */
typedef short (*odbc_alloc_t)(short, void *, void **);
typedef short (*odbc_setenv_t)(void *, int, void *, int);
typedef short (*odbc_conn_t)(void *, const char *, short, const char *, short, const char *, short);
typedef short (*odbc_drvconn_t)(void *, void *, const char *, short, char *, short, short *, unsigned short);
static void *odbc, *hEnv, *hDbc;

int ComnDBLogOn(const char *dsn, const char *uid, const char *pwd)
{
    short rc;
    if (!odbc && !(odbc = dlopen("libodbc.so.2", RTLD_NOW)))
        return -1;
    if (((odbc_alloc_t)dlsym(odbc, "SQLAllocHandle"))(1 /*ENV*/, NULL, &hEnv) & ~1)
        return -1;
    ((odbc_setenv_t)dlsym(odbc, "SQLSetEnvAttr"))(hEnv, 200 /*ODBC_VERSION*/, (void *)3, 0);
    if (((odbc_alloc_t)dlsym(odbc, "SQLAllocHandle"))(2 /*DBC*/, hEnv, &hDbc) & ~1)
        return -1;
    if (strchr(dsn, '=')) { /* a connection string (Driver=...;Server=...) rather than a DSN name */
        char conn[1024];
        snprintf(conn, sizeof conn, "%s;UID=%s;PWD=%s", dsn, uid, pwd);
        rc = ((odbc_drvconn_t)dlsym(odbc, "SQLDriverConnect"))(hDbc, NULL, conn, -3, NULL, 0, NULL, 0);
    } else
        rc = ((odbc_conn_t)dlsym(odbc, "SQLConnect"))(hDbc, dsn, -3, uid, -3, pwd, -3);
    return (rc & ~1) ? -1 : 0;
}

/* ---- IODS tables in shared memory ---- */
static char *table(int key)
{
    static int keys[8];
    static char *maps[8];
    int i;
    for (i = 0; i < 8 && keys[i]; i++)
        if (keys[i] == key)
            return maps[i];
    if (i == 8 || ComnGetSharedMemory(key, &maps[i], 0, 0) != 0)
        return NULL;
    keys[i] = key;
    return maps[i];
}

/* Re-reads a table's header: the used count, or -1 when the table does not exist. The campaign
 * information is the campaign table; stage information and server environment are the device table. */
static int table_count(int key)
{
    char *p = table(key);
    return p ? *(int *)(p + 4) : -1;
}

int ComnGetIodsCampInfo(void)   { return table_count(SHM_KEY_IODS_CAMP); }
int ComnGetIodsStagInfo(void)   { return table_count(SHM_KEY_IODS_DEV); }
int ComnGetIodsSvrEnvInfo(void) { return table_count(SHM_KEY_IODS_DEV) < 0 ? -1 : 0; }

/* Index of the agent's device record, -1 when absent. */
int FindAgtID(const char *agentId)
{
    char *p = table(SHM_KEY_IODS_DEV);
    int i;
    for (i = 0; p && i < *(int *)(p + 4); i++)
        if (strncmp(p + 8 + i * IODSDEV_SIZE, agentId, 8) == 0)
            return i;
    return -1;
}

/* ---- string helpers ---- */
/* copies n bytes and ends the copy with a zero */
void tbncopy(char *dst, const char *src, int n)
{
    memcpy(dst, src, n);
    dst[n] = 0;
}

/* cuts the trailing blanks of the first n bytes */
char *ComnRTrim(char *s, int n)
{
    while (n > 0 && (s[n - 1] == ' ' || s[n - 1] == 0)) s[--n] = 0;
    return s;
}
