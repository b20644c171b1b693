/* Stand-in for the kernel32.dll functions that Form1 calls, for Linux: Mono loads it as libkernel32.so.
 * A process handle is the process id; memory is read and written with process_vm_readv/writev. */
#define _GNU_SOURCE
#include <errno.h>
#include <signal.h>
#include <stdint.h>
#include <sys/types.h>
#include <sys/uio.h>

/* A non-zero handle for a running process, else 0. */
intptr_t OpenProcess(int access, int inherit, int process_id)
{
    (void)access;
    (void)inherit;
    if (process_id <= 0 || (kill(process_id, 0) != 0 && errno != EPERM))
        return 0;
    return process_id;
}

/* Form1 declares the handle and the size both as Integer and as wider types, and the count as a
 * 32-bit Integer, so only their low 32 bits are taken and 32 bits are stored. */
static int transfer(intptr_t process, uint64_t address, void *buffer, intptr_t size, uint32_t *count, int write)
{
    struct iovec local = {buffer, (uint32_t)size};
    struct iovec remote = {(void *)(uintptr_t)address, (uint32_t)size};
    pid_t pid = (int32_t)process;
    ssize_t done = write ? process_vm_writev(pid, &local, 1, &remote, 1, 0)
                         : process_vm_readv(pid, &local, 1, &remote, 1, 0);
    if (count)
        *count = done < 0 ? 0 : (uint32_t)done;
    return done == (ssize_t)(uint32_t)size;
}

int ReadProcessMemory(intptr_t process, uint64_t address, void *buffer, intptr_t size, uint32_t *count)
{
    return transfer(process, address, buffer, size, count, 0);
}

int WriteProcessMemory(intptr_t process, uint64_t address, void *buffer, intptr_t size, uint32_t *count)
{
    return transfer(process, address, buffer, size, count, 1);
}
