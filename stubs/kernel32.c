/* Stand-in for the Windows DLL kernel32: only Sleep, which Form1 declares. Built as libkernel32.so
   beside the program's exe, where Mono looks for "kernel32". */
#include <unistd.h>

void Sleep(int milliseconds)
{
    usleep(milliseconds * 1000);
}
