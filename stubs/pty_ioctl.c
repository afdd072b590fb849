/*
 * Yer tutucu yardımcısı: LD_PRELOAD ile yüklenen küçük ara katman.
 * Mono'nun SerialPort'u portu açarken modem hatlarını TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC
 * ile sorar; bir pty bunlara ENOTTY döner ve Open başarısız olur. Bu katman, yalnızca pty
 * (ENOTTY veren bir terminal) için bu dört çağrıya başarı döndürür; böylece cihaz yer
 * tutucusu (cihaz.py) bir pty üzerinden konuşabilir. Diğer bütün ioctl çağrıları aynen geçer.
 * Derleme: gcc -shared -fPIC -o pty_ioctl.so pty_ioctl.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long istek, ...)
{
    static int (*gercek)(int, unsigned long, ...) = NULL;
    va_list ap;
    va_start(ap, istek);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (gercek == NULL)
        gercek = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

    int sonuc = gercek(fd, istek, arg);
    if (sonuc == -1 && errno == ENOTTY && isatty(fd) &&
        (istek == TIOCMGET || istek == TIOCMSET || istek == TIOCMBIS || istek == TIOCMBIC)) {
        if (istek == TIOCMGET && arg != NULL)
            *(int *)arg = 0;
        return 0;
    }
    return sonuc;
}
