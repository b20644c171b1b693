/* Stand-in for the emulator running the train game: an X window of the class given as the argument,
 * with its own _NET_WM_PID, and the game's memory laid out as Form1 reads it. Each line on standard
 * input sets one field ("l3 85", "speed 50.5"); each notch byte the program writes is printed. */
#define _GNU_SOURCE
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <unistd.h>
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <X11/Xatom.h>

/* TWRF(A) and TWRF(J) keep their notch byte at these fixed addresses, and the speed, signal and
 * 16-bit value at fixed distances after it. */
#define NOTCH_A 13153907503ULL
#define NOTCH_J 13153905743ULL
#define SPEED 1991689
#define SIGNAL (SPEED + 119)
#define CONNECT (SIGNAL + 19)

enum kind { BYTE, BE16, BEFLOAT };

struct field {
    const char *name;
    enum kind kind;
    unsigned char *at[2];
};

static unsigned char dpex[0x1000];

static void store(struct field *f, const char *text)
{
    double value = strtod(text, NULL);
    for (int i = 0; i < 2 && f->at[i]; i++) {
        unsigned char *p = f->at[i];
        if (f->kind == BYTE) {
            p[0] = (unsigned char)value;
        } else if (f->kind == BE16) {
            unsigned v = (unsigned)value;
            p[0] = v >> 8;
            p[1] = v;
        } else {
            float single = (float)value;
            uint32_t bits;
            memcpy(&bits, &single, 4);
            for (int b = 0; b < 4; b++)
                p[b] = bits >> (24 - 8 * b);
        }
    }
}

int main(int argc, char **argv)
{
    if (argc != 2) {
        fprintf(stderr, "usage: %s WINDOW-CLASS\n", argv[0]);
        return 2;
    }
    setvbuf(stdout, NULL, _IOLBF, 0);
    setvbuf(stdin, NULL, _IONBF, 0); /* so that poll() sees every line that is not read yet */

    uintptr_t start = NOTCH_J & ~(uintptr_t)0xFFF;
    size_t length = NOTCH_A + CONNECT + 2 - start;
    unsigned char *twrf = mmap((void *)start, length, PROT_READ | PROT_WRITE,
                               MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE, -1, 0);
    if (twrf == MAP_FAILED) {
        perror("mmap");
        return 1;
    }
    unsigned char *a = (unsigned char *)(uintptr_t)NOTCH_A, *j = (unsigned char *)(uintptr_t)NOTCH_J;
    unsigned char *brake = dpex + 0x300;

    struct field fields[] = {
        {"l1", BE16, {brake - 0x205}}, {"l2", BE16, {brake - 0x201}}, {"l3", BE16, {brake - 0x1FD}},
        {"l4", BYTE, {brake - 0x1EC}}, {"l5", BYTE, {brake - 0x24A}}, {"l6", BYTE, {brake + 0x634}},
        {"speed", BEFLOAT, {a + SPEED, j + SPEED}}, {"signal", BYTE, {a + SIGNAL, j + SIGNAL}},
        {"connect", BE16, {a + CONNECT, j + CONNECT}},
    };
    struct field notches[] = {{"brake", BYTE, {brake}}, {"power", BYTE, {brake + 2}},
                              {"notchA", BYTE, {a}}, {"notchJ", BYTE, {j}}};
    int count = sizeof notches / sizeof notches[0];
    unsigned char seen[sizeof notches / sizeof notches[0]];
    /* 255 is no notch, so that the program's first write shows whatever it is. */
    for (int i = 0; i < count; i++)
        *notches[i].at[0] = seen[i] = 255;

    Display *display = XOpenDisplay(NULL);
    if (!display) {
        fprintf(stderr, "no X display\n");
        return 1;
    }
    Window window = XCreateSimpleWindow(display, DefaultRootWindow(display), 0, 0, 240, 80, 0, 0,
                                        WhitePixel(display, DefaultScreen(display)));
    XClassHint hint = {argv[1], argv[1]};
    XSetClassHint(display, window, &hint);
    XStoreName(display, window, "emulator");
    unsigned long pid = (unsigned long)getpid();
    XChangeProperty(display, window, XInternAtom(display, "_NET_WM_PID", False), XA_CARDINAL, 32,
                    PropModeReplace, (unsigned char *)&pid, 1);
    XMapWindow(display, window);
    XFlush(display);
    printf("address %lX\n", (unsigned long)(uintptr_t)brake);

    char line[256];
    struct pollfd input = {STDIN_FILENO, POLLIN, 0};
    for (;;) {
        if (input.fd >= 0 && poll(&input, 1, 10) > 0) {
            if (!fgets(line, sizeof line, stdin)) {
                input.fd = -1;
            } else {
                char name[32], value[64];
                if (sscanf(line, "%31s %63s", name, value) == 2) {
                    size_t i = 0;
                    while (i < sizeof fields / sizeof fields[0] && strcmp(fields[i].name, name) != 0)
                        i++;
                    if (i < sizeof fields / sizeof fields[0])
                        store(&fields[i], value);
                    else
                        fprintf(stderr, "no field %s\n", name);
                }
            }
        } else if (input.fd < 0) {
            usleep(10000);
        }
        for (int i = 0; i < count; i++) {
            if (*notches[i].at[0] != seen[i]) {
                seen[i] = *notches[i].at[0];
                printf("%s %d\n", notches[i].name, seen[i]);
            }
        }
        while (XPending(display)) {
            XEvent event;
            XNextEvent(display, &event);
        }
    }
}
