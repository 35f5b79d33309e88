/* Stand-in for the Windows user32.dll: ExitWindowsEx only, which shuts nothing down. It writes one
   line naming the request to standard error, or appends it to the file that the environment
   variable EXITWINDOWSEX_LOG names. Built into libuser32.so by stubs/Makefile. */
#include <stdio.h>
#include <stdlib.h>
#include <stdint.h>

int32_t ExitWindowsEx(int64_t flags, int64_t reason)
{
    const char *request = "log off";
    const char *path = getenv("EXITWINDOWSEX_LOG");
    FILE *out = path && *path ? fopen(path, "a") : NULL;

    if (flags & 2)
        request = "restart";
    else if (flags & (1 | 8))
        request = "shut down";
    fprintf(out ? out : stderr, "ExitWindowsEx(%lld, %lld): %s\n", (long long)flags, (long long)reason, request);
    if (out)
        fclose(out);
    return 1;
}
