/* Stand-in for the kernel32.dll system calls the server programs make (Sleep, GetLastError),
 * answered by their POSIX counterparts. */
#include <errno.h>
#include <unistd.h>

void Sleep(unsigned int ms)
{
    usleep(ms * 1000u);
}

unsigned int GetLastError(void)
{
    return (unsigned int)errno;
}
