/* Stand-in for a serial line's modem-control lines (DTR, RTS...) on a pseudo-terminal. Mono's
 * SerialPort sets them with TIOCMGET/TIOCMSET when it opens a line, which a Linux pty refuses
 * ("Inappropriate ioctl for device"). Loaded with LD_PRELOAD, this keeps the line bits itself
 * where the real ioctl refuses them, and hands every other call to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int Bits;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*Real)(int, unsigned long, ...);
    va_list Argumentos;
    va_start(Argumentos, request);
    int *Valor = va_arg(Argumentos, int *);
    va_end(Argumentos);
    if (!Real) Real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int Resultado = Real(fd, request, Valor);
    if (Resultado == -1 && errno == ENOTTY && Valor) {
        switch (request) {
        case TIOCMGET: *Valor = Bits; return 0;
        case TIOCMSET: Bits = *Valor; return 0;
        case TIOCMBIS: Bits |= *Valor; return 0;
        case TIOCMBIC: Bits &= ~*Valor; return 0;
        }
    }
    return Resultado;
}
