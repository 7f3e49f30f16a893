/* Stand-in for the modem lines that a Linux pty lacks. Preloaded into the program (LD_PRELOAD):
   where the real TIOCMGET or TIOCMSET fails with ENOTTY, the lines (DTR, RTS, ...) are kept here
   in memory, so Mono's SerialPort can open a pty. Every other call goes to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    va_start(args, request);
    int *argument = va_arg(args, int *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, argument);
    if (result == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *argument = lines;
        else
            lines = *argument;
        return 0;
    }
    return result;
}
