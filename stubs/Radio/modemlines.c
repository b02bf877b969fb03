/* Stand-in for the modem lines (DTR, RTS, CTS...) of the USB serial cable, on the pseudo-terminal
 * pair that replaces it. Mono's SerialPort sets DTR and RTS through TIOCMGET, TIOCMSET, TIOCMBIS
 * and TIOCMBIC, which a pty refuses with ENOTTY. Loaded with LD_PRELOAD, this wraps ioctl: where
 * the real call fails so for one of those requests, it keeps the line bits itself and succeeds,
 * as a cable's lines would. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    int *bits = va_arg(args, int *);
    va_end(args);
    if (!real)
        real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real(fd, request, bits);
    if (result != -1 || errno != ENOTTY)
        return result;
    switch (request) {
    case TIOCMGET: *bits = lines; return 0;
    case TIOCMSET: lines = *bits; return 0;
    case TIOCMBIS: lines |= *bits; return 0;
    case TIOCMBIC: lines &= ~*bits; return 0;
    }
    return result;
}
