/*
 * LD_PRELOAD shim for the modem stand-in (modem.c). Mono's SerialPort.Open sets the modem lines
 * (RTS, DTR) and, for a rate that is not a standard one, a custom divisor; a pseudo-terminal
 * refuses those ioctls. Where the real call fails, this makes them succeed: reading the lines or
 * the serial settings gives zeros.
 *
 * usage: LD_PRELOAD=/path/to/libttyshim.so mono ElmeLix.exe
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <linux/serial.h>
#include <stdarg.h>
#include <string.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    void *argument;
    va_list list;
    int result;
    va_start(list, request);
    argument = va_arg(list, void *);
    va_end(list);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, argument);
    if (result != -1)
        return result;
    switch (request) {
    case TIOCMGET:
        *(int *)argument = 0;
        return 0;
    case TIOCGSERIAL:
        memset(argument, 0, sizeof(struct serial_struct));
        return 0;
    case TIOCMSET:
    case TIOCMBIS:
    case TIOCMBIC:
    case TIOCSSERIAL:
        return 0;
    }
    return result;
}
