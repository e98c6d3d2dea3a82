/* Stand-in for kingsrv.exe, kingstart's background service, which this repository does not hold:
 * a process named kingsrv, as form1 looks for it, that does nothing until it is killed. */
#include <unistd.h>

int main(void)
{
    for (;;)
        pause();
}
