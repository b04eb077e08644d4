/* Stand-in for Winsock (ws2_32.dll) as the campaign server 010 uses it: socket, bind, listen, accept,
 * recv, htons, htonl and inet_ntoa resolve to glibc through this library's dependency on it; the
 * Windows-only calls and the option numbers that differ are answered here. */
#include <errno.h>
#include <string.h>
#include <unistd.h>
#include <sys/socket.h>
#include <sys/syscall.h>

int WSAStartup(unsigned short ver, void *data)
{
    memset(data, 0, 400);              /* WSADATA */
    *(unsigned short *)data = ver;     /* wVersion */
    return 0;
}

int WSAGetLastError(void)
{
    return errno;
}

int closesocket(unsigned int s)
{
    return close((int)s);
}

/* Windows' SOL_SOCKET is 0xffff and SO_REUSEADDR 4 */
int setsockopt(int s, int level, int name, const void *val, socklen_t len)
{
    if (level == 0xffff) {
        level = SOL_SOCKET;
        if (name == 4)
            name = SO_REUSEADDR;
    }
    return (int)syscall(SYS_setsockopt, s, level, name, val, len);
}
