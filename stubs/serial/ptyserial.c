/* Stand-in piece of the serial cable (stubs/serial; see README.md): a pty refuses the modem-line
   ioctls that Mono's SerialPort makes at open (RTS/DTR), so this LD_PRELOAD library lets
   TIOCMGET, TIOCMSET, TIOCMBIS and TIOCMBIC succeed, keeping the line bits per process. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    if (real_ioctl(fd, request, arg) == 0)
        return 0;
    switch (request) {
    case TIOCMGET: *(int *)arg = lines; return 0;
    case TIOCMSET: lines = *(int *)arg; return 0;
    case TIOCMBIS: lines |= *(int *)arg; return 0;
    case TIOCMBIC: lines &= ~*(int *)arg; return 0;
    }
    return -1;
}
