/* Stand-in for Windows' user32.dll, which Mono on Linux does not have. It ends no session:
   ExitWindowsEx only writes one line naming the request, to standard output, or appended to
   the file that USER32_STUB_LOG names when it is set, and returns 1 as Windows does on success. */
#include <stdio.h>
#include <stdlib.h>

int ExitWindowsEx(int uFlags, int dwReserved)
{
    const char *log = getenv("USER32_STUB_LOG");
    FILE *out = log ? fopen(log, "a") : stdout;
    if (!out)
        return 0;
    fprintf(out, "ExitWindowsEx uFlags=%d dwReserved=%d\n", uFlags, dwReserved);
    if (out == stdout)
        fflush(out);
    else
        fclose(out);
    return 1;
}
