/*
 * Test stand-in for a serial cable's modem lines, loaded with LD_PRELOAD beside a socat pseudo-terminal
 * pair: a pty has no RTS/DTR lines, so Mono's SerialPort.Open fails there. This ioctl answers the
 * modem-line requests (TIOCMGET, TIOCMSET, TIOCMBIS, TIOCMBIC) with success where the real call fails
 * with ENOTTY or EINVAL, and passes every other request on.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl) real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int r = real_ioctl(fd, request, arg);
    if (r < 0 && (errno == ENOTTY || errno == EINVAL) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && arg) *(int *)arg = 0;
        errno = 0;
        return 0;
    }
    return r;
}
