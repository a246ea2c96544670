/* Stands in for the modem lines of a serial cable (part of the null-modem stand-in, see start).
 * A pseudo-terminal has no modem lines: TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC fail there with ENOTTY,
 * and Mono's SerialPort.Open then throws "Inappropriate ioctl for device". Loaded with LD_PRELOAD,
 * this answers those requests as a cable with every line on; all other ioctls go to libc. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY
        && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC))
    {
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        return 0;
    }
    return result;
}
