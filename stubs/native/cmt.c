/* Stand-in for the Microsoft C runtime (libcmt) the server programs declare: the names whose Linux
 * signature matches resolve to glibc through this library's own dependency on it (strcmp, strcpy, exit,
 * memcpy, ...); the ones that differ are wrapped here: time takes a 32-bit time value. */
#define time crt_time_hidden
#include <time.h>
#undef time

int time(int *t)
{
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    if (t)
        *t = (int)ts.tv_sec;
    return (int)ts.tv_sec;
}
