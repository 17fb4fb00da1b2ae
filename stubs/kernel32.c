/* Stand-in for kernel32.dll's SetProcessWorkingSetSize, the one Windows member the Language
 * window calls. Mono maps kernel32.dll to its own symbols, where this library is found when it
 * is loaded with LD_PRELOAD. Linux has no working set to trim: it gives freed heap back to the
 * system instead and reports success. */
#include <malloc.h>
#include <stddef.h>

int SetProcessWorkingSetSize(void *process, size_t minimum, size_t maximum)
{
    malloc_trim(0);
    return 1;
}
