/* Stand-in for Windows' kernel32, built as libkernel32.so beside the program, where Mono looks for
 * the program's Lib "kernel32" declarations. Only the members the program calls, reaching the other
 * process's memory through /proc/<pid>/mem. A handle is the file descriptor plus one, so 0 means
 * failure, as on Windows. */
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <unistd.h>

intptr_t OpenProcess(int access, int inherit, int pid)
{
    char path[32];
    snprintf(path, sizeof path, "/proc/%d/mem", pid);
    int fd = open(path, O_RDWR);
    return fd < 0 ? 0 : fd + 1;
}

int ReadProcessMemory(intptr_t process, uintptr_t address, void *buffer, size_t size, size_t *done)
{
    ssize_t n = pread((int)process - 1, buffer, size, (off_t)address);
    if (done) *done = n > 0 ? (size_t)n : 0;
    return n == (ssize_t)size;
}

int WriteProcessMemory(intptr_t process, uintptr_t address, const void *buffer, size_t size, size_t *done)
{
    ssize_t n = pwrite((int)process - 1, buffer, size, (off_t)address);
    if (done) *done = n > 0 ? (size_t)n : 0;
    return n == (ssize_t)size;
}

int CloseHandle(intptr_t handle)
{
    return close((int)handle - 1) == 0;
}
