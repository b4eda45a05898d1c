/* Stand-in for the few Windows kernel32 functions that TCIC-MONITOR declares and calls, for Mono on Linux.
   The program's App.config maps "kernel32" to this libkernel32.so; Windows keeps using its own kernel32. */
#include <stdlib.h>
#include <string.h>
#include <time.h>

/* A monotonic counter in nanoseconds; its frequency is therefore 1e9 per second. */
int QueryPerformanceCounter(long long *count)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    *count = (long long)t.tv_sec * 1000000000LL + t.tv_nsec;
    return 1;
}

int QueryPerformanceFrequency(long long *frequency)
{
    *frequency = 1000000000LL;
    return 1;
}

/* The Windows folder: WINDIR from the environment, else C:\Windows. Writes it with its NUL into buffer
   when it fits in size characters and returns its length; otherwise returns the size it needs. */
unsigned int GetWindowsDirectoryA(char *buffer, unsigned int size)
{
    const char *dir = getenv("WINDIR");
    size_t len;
    if (dir == NULL) dir = "C:\\Windows";
    len = strlen(dir);
    if (len + 1 > size) return (unsigned int)(len + 1);
    memcpy(buffer, dir, len + 1);
    return (unsigned int)len;
}
