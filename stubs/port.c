/* Stand-in for the serial device, part of stubs/device, which builds it: an LD_PRELOAD library, not a device.
   open() of the program's port name ($STUB_PORT_NAME) opens the stand-in's pty ($STUB_PORT) instead, and the
   modem-control ioctls, which a pty refuses, keep the lines' state here for that pty alone. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <fcntl.h>
#include <stdarg.h>
#include <stdlib.h>
#include <string.h>
#include <sys/ioctl.h>
#include <sys/stat.h>

static int lines;

int open(const char *path, int flags, ...)
{
    static int (*real_open)(const char *, int, ...);
    const char *name = getenv("STUB_PORT_NAME");
    mode_t mode = 0;
    if (flags & (O_CREAT | O_TMPFILE)) {
        va_list ap;
        va_start(ap, flags);
        mode = va_arg(ap, mode_t);
        va_end(ap);
    }
    if (!real_open)
        real_open = dlsym(RTLD_NEXT, "open");
    if (name && path && strcmp(path, name) == 0)
        path = getenv("STUB_PORT");
    return real_open(path, flags, mode);
}

static int is_port(int fd)
{
    struct stat port, st;
    const char *path = getenv("STUB_PORT");
    return path && stat(path, &port) == 0 && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && st.st_rdev == port.st_rdev;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    int *arg = va_arg(ap, int *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = dlsym(RTLD_NEXT, "ioctl");
    if ((request == TIOCMBIS || request == TIOCMBIC || request == TIOCMGET) && is_port(fd)) {
        if (request == TIOCMBIS)
            lines |= *arg;
        else if (request == TIOCMBIC)
            lines &= ~*arg;
        else
            *arg = lines;
        return 0;
    }
    return real_ioctl(fd, request, arg);
}
