/*
 * Stand-in for a serial port's modem lines on a pseudo-terminal: a library that `stubs/run` and
 * the tests preload (LD_PRELOAD) into Mono. A pty has no modem lines and no serial_struct, so
 * Mono's SerialPort.Open fails on one with "Inappropriate ioctl for device". On a /dev/pts/ file
 * this lets exactly TIOCMGET (reporting DSR, CTS and CD), TIOCMSET, TIOCMBIS, TIOCMBIC,
 * TIOCGSERIAL and TIOCSSERIAL succeed; every other call goes on to the C library.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <stdio.h>
#include <string.h>
#include <unistd.h>
#include <sys/ioctl.h>
#include <linux/serial.h>

static int is_pty(int fd)
{
    char link[64], path[256];
    ssize_t n;

    snprintf(link, sizeof link, "/proc/self/fd/%d", fd);
    n = readlink(link, path, sizeof path - 1);
    if (n < 0)
        return 0;
    path[n] = 0;
    return strncmp(path, "/dev/pts/", 9) == 0;
}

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

    switch (request) {
    case TIOCMGET:
    case TIOCMSET:
    case TIOCMBIS:
    case TIOCMBIC:
    case TIOCGSERIAL:
    case TIOCSSERIAL:
        if (!is_pty(fd))
            break;
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
        else if (request == TIOCGSERIAL)
            memset(arg, 0, sizeof(struct serial_struct));
        return 0;
    }
    return real_ioctl(fd, request, arg);
}
