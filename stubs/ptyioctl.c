/* Stand-in for a real serial port's modem lines, for runs against the meter stand-in only.
 * Loaded with LD_PRELOAD, it answers the two modem-line ioctls TIOCMGET and TIOCMSET on a
 * pseudo-terminal, which has no modem lines, as a real port would: the lines read back as set,
 * with CTS, DSR and CD up. Mono's SerialPort then opens the socat pty like any port. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int modem_lines = TIOCM_DTR | TIOCM_RTS;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    struct stat st;
    /* Unix98 pseudo-terminal slaves have the majors 136 to 143 */
    if (result == -1 && (request == TIOCMGET || request == TIOCMSET) && fstat(fd, &st) == 0
        && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143) {
        if (request == TIOCMGET)
            *(int *)arg = modem_lines | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        else
            modem_lines = *(int *)arg;
        return 0;
    }
    return result;
}
