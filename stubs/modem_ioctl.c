/* Stand-in for the modem lines of a real serial port: an LD_PRELOAD library.
 * A pseudo-terminal has no modem-control lines, so the ioctls TIOCMGET, TIOCMSET, TIOCMBIS and
 * TIOCMBIC fail on it, and Mono's SerialPort refuses to open it. On a tty that lacks them, this
 * lets those calls succeed (TIOCMGET reads all lines low); every other call goes to the real ioctl.
 * Build: gcc -shared -fPIC -o modem_ioctl.so modem_ioctl.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int rc = real_ioctl(fd, request, arg);
    int modem = request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC;
    if (rc == -1 && modem && (errno == ENOTTY || errno == EINVAL) && isatty(fd)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        errno = 0;
        return 0;
    }
    return rc;
}
