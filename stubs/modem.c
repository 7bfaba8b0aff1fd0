/*
 * Stand-in for the modem on the serial port. It opens a pseudo-terminal, links it at the port
 * name given on the command line (a /dev/ttyUSB* name, so that SerialPort.GetPortNames() lists
 * it), prints each command line it receives and answers it with OK. Mono's SerialPort.Open needs
 * libttyshim.so preloaded to open it (see ttyshim.c).
 *
 * usage: modem /dev/ttyUSB0
 */
#define _GNU_SOURCE
#include <fcntl.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <termios.h>
#include <unistd.h>

static const char *link_name;

static void stop(int signal_number)
{
    (void)signal_number;
    unlink(link_name);
    _exit(0);
}

int main(int argc, char **argv)
{
    char line[256], byte;
    size_t length = 0;
    struct termios raw;
    int master, slave;
    if (argc != 2) {
        fprintf(stderr, "usage: %s /dev/ttyUSB0\n", argv[0]);
        return 2;
    }
    link_name = argv[1];
    master = posix_openpt(O_RDWR | O_NOCTTY);
    if (master < 0 || grantpt(master) || unlockpt(master)) {
        perror("posix_openpt");
        return 1;
    }
    /* Kept open, so the line stays up between the program's opens and closes of the port. */
    slave = open(ptsname(master), O_RDWR | O_NOCTTY);
    tcgetattr(slave, &raw);
    cfmakeraw(&raw);
    tcsetattr(slave, TCSANOW, &raw);
    unlink(link_name);
    if (symlink(ptsname(master), link_name)) {
        perror(link_name);
        return 1;
    }
    signal(SIGINT, stop);
    signal(SIGTERM, stop);
    printf("modem ready at %s\n", link_name);
    fflush(stdout);
    while (read(master, &byte, 1) == 1) {
        if (byte != '\r' && byte != '\n') {
            if (length < sizeof line - 1)
                line[length++] = byte;
            continue;
        }
        if (length == 0)
            continue;
        line[length] = 0;
        length = 0;
        printf("%s\n", line);
        fflush(stdout);
        if (write(master, "OK\r\n", 4) != 4)
            break;
    }
    unlink(link_name);
    return 0;
}
