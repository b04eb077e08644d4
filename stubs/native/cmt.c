/* Stand-in for the Microsoft C runtime (libcmt) the server programs declare: the names whose Linux
 * signature matches resolve to glibc through this library's own dependency on it (strcmp, strcpy, exit,
 * memcpy, ...); the ones that differ are wrapped here: time and localtime take a 32-bit time value. */
#define time crt_time_hidden
#define localtime crt_localtime_hidden
#include <time.h>
#undef time
#undef localtime

int time(int *t)
{
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    if (t)
        *t = (int)ts.tv_sec;
    return (int)ts.tv_sec;
}

struct tm *localtime(const int *t)
{
    static struct tm tmv;
    time_t v = *t;
    return localtime_r(&v, &tmv);
}
