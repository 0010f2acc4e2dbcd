/* Stand-in for the modem lines of a serial port: LD_PRELOAD library for Mono's SerialPort on a
 * pseudo-terminal, which has no modem lines. Where the kernel answers ENOTTY to TIOCMGET,
 * TIOCMSET, TIOCMBIS or TIOCMBIC, it answers "no lines set" instead; every other ioctl is
 * passed on unchanged. Build: gcc -shared -fPIC -o stubs/modemshim.so stubs/modemshim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY) {
        switch (request) {
        case TIOCMGET:
            *(int *)arg = 0;
            return 0;
        case TIOCMSET:
        case TIOCMBIS:
        case TIOCMBIC:
            return 0;
        }
    }
    return result;
}
