/* Stand-in for a real serial line: preloaded (LD_PRELOAD) into Mono so that its SerialPort can open
 * a pseudo-terminal with the program's settings. A pty keeps 8 data bits and no parity and has no
 * modem lines, so on a pty the settings asked for are remembered and given back as set, and the
 * modem-line ioctls (DTR, RTS) work on remembered bits; the bytes pass as they are. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <stdio.h>
#include <string.h>
#include <termios.h>
#include <unistd.h>
#include <sys/ioctl.h>

#define MAXFD 1024
static struct termios asked[MAXFD];
static char has_asked[MAXFD];
static int lines[MAXFD];

static int is_pty(int fd)
{
    char path[64], target[64];
    ssize_t n;
    if (fd < 0 || fd >= MAXFD)
        return 0;
    snprintf(path, sizeof path, "/proc/self/fd/%d", fd);
    n = readlink(path, target, sizeof target - 1);
    if (n < 0)
        return 0;
    target[n] = 0;
    return strncmp(target, "/dev/pts/", 9) == 0 || strcmp(target, "/dev/ptmx") == 0;
}

int tcsetattr(int fd, int act, const struct termios *t)
{
    int (*real)(int, int, const struct termios *) = dlsym(RTLD_NEXT, "tcsetattr");
    if (!is_pty(fd))
        return real(fd, act, t);
    asked[fd] = *t;
    has_asked[fd] = 1;
    real(fd, act, t);
    return 0;
}

int tcgetattr(int fd, struct termios *t)
{
    int (*real)(int, struct termios *) = dlsym(RTLD_NEXT, "tcgetattr");
    int rc = real(fd, t);
    if (rc == 0 && is_pty(fd) && has_asked[fd])
        *t = asked[fd];
    return rc;
}

int ioctl(int fd, unsigned long req, ...)
{
    int (*real)(int, unsigned long, void *) = dlsym(RTLD_NEXT, "ioctl");
    va_list ap;
    void *arg;
    va_start(ap, req);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (is_pty(fd)) {
        switch (req) {
        case TIOCMGET: *(int *)arg = lines[fd]; return 0;
        case TIOCMSET: lines[fd] = *(int *)arg; return 0;
        case TIOCMBIS: lines[fd] |= *(int *)arg; return 0;
        case TIOCMBIC: lines[fd] &= ~*(int *)arg; return 0;
        }
    }
    return real(fd, req, arg);
}
