/* Stand-in for a real serial port driver: an LD_PRELOAD shim that lets Mono's SerialPort use a
 * pseudo-terminal (one end of a socat pty pair). A pty has no modem-control lines, so the
 * TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC ioctls fail on it with "Inappropriate ioctl for device";
 * here they succeed on a terminal instead, and TIOCMGET reports the lines as up.
 * Build: gcc -shared -fPIC -o libptyshim.so ptyshim.c -ldl   Use: LD_PRELOAD=/path/libptyshim.so */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int result, saved;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result < 0 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        saved = errno;
        if ((saved == ENOTTY || saved == EINVAL) && isatty(fd)) {
            if (request == TIOCMGET && arg)
                *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
            errno = 0;
            return 0;
        }
        errno = saved;
    }
    return result;
}
