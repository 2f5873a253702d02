/* Stand-in for a serial cable's modem lines (DTR, RTS, CTS...), loaded with LD_PRELOAD.
 * Mono's SerialPort.Open reads the modem lines with ioctl TIOCMGET, which a Linux
 * pseudo-terminal refuses, so the port cannot be opened on the line stand-in. Here a terminal
 * that refuses TIOCMGET answers "no lines set"; every other call goes on unchanged. It hooks a
 * C library call, so it has to be native code. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && request == TIOCMGET && isatty(fd)) {
        *(int *)arg = 0;
        result = 0;
    }
    return result;
}
