/* Stand-in for a serial device's UART, for this machine, which has none: preloaded into mono
 * (LD_PRELOAD) so that a pty made by socat passes for a serial port. A pty answers the modem-line
 * ioctls with ENOTTY and drops parity and data-bit settings, which Mono 6.8 and glibc report as
 * errors; here the modem lines keep what was last set, and the dropped settings are accepted. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

static int modemLines = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*realIoctl)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    int *arg = va_arg(args, int *);
    va_end(args);
    if (!realIoctl)
        realIoctl = dlsym(RTLD_NEXT, "ioctl");
    int result = realIoctl(fd, request, arg);
    if (result != -1 || errno != ENOTTY)
        return result;
    switch (request) {
    case TIOCMGET: *arg = modemLines; return 0;
    case TIOCMSET: modemLines = *arg; return 0;
    case TIOCMBIS: modemLines |= *arg; return 0;
    case TIOCMBIC: modemLines &= ~*arg; return 0;
    }
    return result;
}

int tcsetattr(int fd, int actions, const struct termios *wanted)
{
    static int (*realTcsetattr)(int, int, const struct termios *);
    struct termios now;
    if (!realTcsetattr)
        realTcsetattr = dlsym(RTLD_NEXT, "tcsetattr");
    int result = realTcsetattr(fd, actions, wanted);
    /* Only a pty's dropping of parity and data bits is forgiven. */
    if (result == -1 && errno == EINVAL && tcgetattr(fd, &now) == 0 &&
        ((now.c_cflag ^ wanted->c_cflag) & ~(tcflag_t)(PARENB | PARODD | CSIZE)) == 0)
        return 0;
    return result;
}
