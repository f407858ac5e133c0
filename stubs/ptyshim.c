/*
 * ptyshim.c - an LD_PRELOAD shim that lets a pseudo-terminal pass for a serial port.
 *
 * The stand-in logger is reached through a pty (see stubs/cradle.sh). Mono's SerialPort.Open and
 * every DtrEnable/RtsEnable change read and write the modem lines with ioctl TIOCMGET/TIOCMSET
 * (TIOCMBIS/TIOCMBIC are handled too), which a pty refuses with ENOTTY. When the real ioctl fails
 * that way, this shim answers from a per-descriptor remembered value instead, as a serial port
 * with a connected cradle would: the requested DTR/RTS are kept, and CTS, DSR and CD read as on.
 * Every other request, and every call that the real ioctl accepts, passes through unchanged.
 *
 * Build: gcc -shared -fPIC -O2 -o build/libptyshim.so stubs/ptyshim.c -ldl
 * Use:   LD_PRELOAD=build/libptyshim.so mono build/EVNOTRO.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

#define MAX_FDS 4096
#define LINES_IN (TIOCM_CTS | TIOCM_DSR | TIOCM_CD)

static int modem_bits[MAX_FDS];
static unsigned char modem_known[MAX_FDS];

static int (*real_ioctl)(int, unsigned long, ...);

static int *bits_for(int fd)
{
    static int spare;
    if (fd < 0 || fd >= MAX_FDS) {
        spare = TIOCM_DTR | TIOCM_RTS | LINES_IN;
        return &spare;
    }
    if (!modem_known[fd]) {
        /* a port raises DTR and RTS when it is opened */
        modem_bits[fd] = TIOCM_DTR | TIOCM_RTS | LINES_IN;
        modem_known[fd] = 1;
    }
    return &modem_bits[fd];
}

int ioctl(int fd, unsigned long request, ...)
{
    va_list ap;
    void *arg;
    int rc, saved;
    int *bits;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);

    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    rc = real_ioctl(fd, request, arg);
    if (rc != -1)
        return rc;
    saved = errno;
    if (saved != ENOTTY)
        return rc;

    switch (request) {
    case TIOCMGET:
        if (!arg) { errno = EFAULT; return -1; }
        *(int *)arg = *bits_for(fd);
        return 0;
    case TIOCMSET:
        if (!arg) { errno = EFAULT; return -1; }
        bits = bits_for(fd);
        *bits = (*(const int *)arg & (TIOCM_DTR | TIOCM_RTS)) | LINES_IN;
        return 0;
    case TIOCMBIS:
        if (!arg) { errno = EFAULT; return -1; }
        bits = bits_for(fd);
        *bits |= *(const int *)arg & (TIOCM_DTR | TIOCM_RTS);
        return 0;
    case TIOCMBIC:
        if (!arg) { errno = EFAULT; return -1; }
        bits = bits_for(fd);
        *bits &= ~(*(const int *)arg & (TIOCM_DTR | TIOCM_RTS));
        return 0;
    default:
        errno = saved;
        return rc;
    }
}
