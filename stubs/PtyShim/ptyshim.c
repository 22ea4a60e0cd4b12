/* LD_PRELOAD shim: lets Mono's SerialPort open a pseudo-terminal, which refuses
   the modem-line requests TIOCMGET/TIOCMSET; they are answered here instead. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long req, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, req);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && (errno == ENOTTY || errno == EINVAL) && (req == TIOCMGET || req == TIOCMSET)) {
        if (req == TIOCMGET && arg) *(int *)arg = 0;
        return 0;
    }
    return r;
}
