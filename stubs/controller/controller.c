/* Stand-in for the USB train controller: a libusb-1.0.so.0 with only the calls that stubs/LibUsbDotNet
 * makes. It is products 4 and 5 of vendor 2788. Each control transfer it receives is one line on
 * standard error; product 5's lever report is read afresh from the file that CONTROLLER_LEVERS names. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <unistd.h>

#define VENDOR 2788
#define ERROR_TIMEOUT (-7)

struct handle {
    int product;
};

int libusb_init(void **context)
{
    if (context)
        *context = NULL;
    return 0;
}

void libusb_exit(void *context) { (void)context; }

struct handle *libusb_open_device_with_vid_pid(void *context, uint16_t vendor, uint16_t product)
{
    (void)context;
    if (vendor != VENDOR || (product != 4 && product != 5))
        return NULL;
    struct handle *h = malloc(sizeof *h);
    if (h)
        h->product = product;
    return h;
}

void libusb_close(struct handle *h) { free(h); }

int libusb_claim_interface(struct handle *h, int number) { (void)h; (void)number; return 0; }

int libusb_release_interface(struct handle *h, int number) { (void)h; (void)number; return 0; }

int libusb_control_transfer(struct handle *h, uint8_t type, uint8_t request, uint16_t value, uint16_t index,
                            unsigned char *data, uint16_t length, unsigned int timeout)
{
    (void)timeout;
    char line[64 + 3 * 256];
    int n = snprintf(line, 64, "product=%d type=%02X request=%02X value=%04X index=%04X data=", h->product,
                     type, request, value, index);
    for (int i = 0; i < length && i < 256; i++)
        n += sprintf(line + n, i ? " %02X" : "%02X", data[i]);
    line[n++] = '\n';
    if (write(STDERR_FILENO, line, n) < 0)
        return -1;
    return length;
}

/* The lever report, as hex bytes such as "38 24 00 00 00 00"; with no file it times out. */
int libusb_interrupt_transfer(struct handle *h, unsigned char endpoint, unsigned char *data, int length,
                              int *transferred, unsigned int timeout)
{
    const char *path = getenv("CONTROLLER_LEVERS");
    FILE *file = h->product == 5 && (endpoint & 0x80) && path ? fopen(path, "r") : NULL;
    unsigned int byte;
    int count = 0;
    *transferred = 0;
    if (!file) {
        usleep(timeout * 1000);
        return ERROR_TIMEOUT;
    }
    while (count < length && fscanf(file, "%x", &byte) == 1)
        data[count++] = (unsigned char)byte;
    fclose(file);
    *transferred = count;
    return 0;
}
