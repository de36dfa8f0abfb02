/* Stand-in for the cable's modem lines (design.md section 4). Loaded with LD_PRELOAD into the
   program, it answers TIOCMBIS/TIOCMBIC/TIOCMSET/TIOCMGET with success where the real ioctl fails
   with ENOTTY, as on a pseudo-terminal (Mono's SerialPort sets DTR/RTS on open).
   Build: gcc -shared -fPIC -o modemshim.so modemshim.c -ldl */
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
    if (!real)
        real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, req, arg);
    if (r == -1 && errno == ENOTTY &&
        (req == TIOCMBIS || req == TIOCMBIC || req == TIOCMSET || req == TIOCMGET)) {
        if (req == TIOCMGET && arg) /* lines up, as on a connected cable */
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CAR;
        errno = 0;
        return 0;
    }
    return r;
}
