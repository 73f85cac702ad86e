/* Stand-in glue for the serial line, not part of the program: preloaded (LD_PRELOAD) into Mono
 * so that the program can use the pseudo-terminal that stands in for the board's serial port.
 * On the descriptor of that line only (same st_rdev as the path in SERIALSHIM_LINE):
 *  - the modem-line ioctls TIOCMGET, TIOCMSET, TIOCMBIS and TIOCMBIC succeed, where a pty
 *    answers ENOTTY and Mono's SerialPort.Open would throw;
 *  - a POLLIN poll with an infinite timeout and nothing pending reports "readable", so that
 *    Mono's zero-byte read returns at once and ReadExisting gives "" as on .NET.
 * Every other descriptor is passed to the real calls unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <poll.h>
#include <stdarg.h>
#include <stdlib.h>
#include <sys/ioctl.h>
#include <sys/stat.h>

static int is_line(int fd)
{
    static dev_t line_dev;
    static int known = -1;
    struct stat st;
    if (known < 0) {
        const char *path = getenv("SERIALSHIM_LINE");
        known = path != NULL && stat(path, &st) == 0;
        if (known)
            line_dev = st.st_rdev;
    }
    return known && fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && st.st_rdev == line_dev;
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
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)
        && is_line(fd)) {
        if (request == TIOCMGET && arg != NULL)
            *(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
        return 0;
    }
    return real_ioctl(fd, request, arg);
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
    static int (*real_poll)(struct pollfd *, nfds_t, int);
    if (!real_poll)
        real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (timeout < 0 && nfds == 1 && (fds[0].events & POLLIN) && is_line(fds[0].fd)) {
        int ready = real_poll(fds, nfds, 0);
        if (ready != 0)
            return ready;
        fds[0].revents = POLLIN;
        return 1;
    }
    return real_poll(fds, nfds, timeout);
}
