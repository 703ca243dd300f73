/* Stand-in for GetTickCount of the Windows DLL kernel32, which Mono does not serve here:
 * the milliseconds of a monotonic clock, as a 32-bit value that wraps. */
#include <time.h>

unsigned int GetTickCount(void)
{
    struct timespec now;
    clock_gettime(CLOCK_MONOTONIC, &now);
    return (unsigned int)now.tv_sec * 1000u + (unsigned int)(now.tv_nsec / 1000000);
}
