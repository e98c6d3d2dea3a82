/* Stand-in for kernel32.dll's SetProcessWorkingSetSize, which Mono does not have: form1 calls it
 * on every Timer1 tick to trim the process's memory. src/App.config maps kernel32.dll here. */
#include <malloc.h>

int SetProcessWorkingSetSize(void *process, int minimum, int maximum)
{
    (void)process;
    /* -1 for both sizes asks for as much memory as possible to be given back. */
    if (minimum == -1 && maximum == -1)
        malloc_trim(0);
    return 1;
}
