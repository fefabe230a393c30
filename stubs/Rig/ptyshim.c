/* Stands in for the modem-control lines of a real serial port on a pseudo-terminal.
 * Preloaded (LD_PRELOAD=libptyshim.so) into Mono, it lets the TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC
 * ioctls that a pty refuses with ENOTTY succeed against a per-descriptor line state, so
 * SerialPort.Open works on a pty. Each change of RTS or DTR is appended to the file named by
 * PTYSHIM_LOG (if set) as "<tty> RTS 1", so PTT by line can be seen. Other ioctls pass through. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/ioctl.h>
#include <unistd.h>

#define MAXFD 4096
static int lines[MAXFD];

static void note(int fd, const char *name, int bit, int before, int after)
{
    const char *path = getenv("PTYSHIM_LOG");
    if ((before & bit) == (after & bit) || !path) return;
    FILE *f = fopen(path, "a");
    if (!f) return;
    fprintf(f, "%s %s %d\n", ttyname(fd) ? ttyname(fd) : "?", name, (after & bit) ? 1 : 0);
    fclose(f);
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = real(fd, request, arg);
    if (result != -1 || errno != ENOTTY || fd < 0 || fd >= MAXFD || !isatty(fd)) return result;
    int before = lines[fd], *bits = (int *)arg;
    switch (request) {
    case TIOCMGET: *bits = lines[fd]; return 0;
    case TIOCMSET: lines[fd] = *bits; break;
    case TIOCMBIS: lines[fd] |= *bits; break;
    case TIOCMBIC: lines[fd] &= ~*bits; break;
    default: errno = ENOTTY; return -1;
    }
    note(fd, "RTS", TIOCM_RTS, before, lines[fd]);
    note(fd, "DTR", TIOCM_DTR, before, lines[fd]);
    return 0;
}
