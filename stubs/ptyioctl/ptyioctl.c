/* Stand-in for the USB-serial adapter's modem control lines (DTR/RTS) and its custom baud rate
 * setting on a pseudo-terminal. Mono's SerialPort sets DTR and RTS on open, and a rate outside the
 * termios table (3000000) through TIOCGSERIAL/TIOCSSERIAL; a pty refuses those ioctls with ENOTTY
 * ("Inappropriate ioctl for device"). Preloaded (LD_PRELOAD), this ioctl lets those requests
 * succeed when the real call fails with ENOTTY; everything else goes to the real ioctl.
 * An adapter also hands written bytes to the USB bus at once, so the output flush before each
 * command (SerialPort.DiscardOutBuffer) finds nothing to drop; on a pty the previous command still
 * waits for socat and would be lost, so tcflush leaves the output queue alone.
 * Build: gcc -shared -fPIC -o stubs/ptyioctl/libptyioctl.so stubs/ptyioctl/ptyioctl.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <string.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <linux/serial.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl) real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int r = real_ioctl(fd, request, arg);
    if (r < 0 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC ||
         request == TIOCGSERIAL || request == TIOCSSERIAL)) {
        if (request == TIOCMGET) *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        if (request == TIOCGSERIAL) memset(arg, 0, sizeof(struct serial_struct));
        return 0;
    }
    return r;
}

int tcflush(int fd, int queue)
{
    static int (*real_tcflush)(int, int);
    if (queue == TCOFLUSH) return 0;
    if (!real_tcflush) real_tcflush = (int (*)(int, int))dlsym(RTLD_NEXT, "tcflush");
    return real_tcflush(fd, queue);
}
