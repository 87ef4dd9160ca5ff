/* Stand-in for Windows' kernel32.dll, which this Linux machine lacks: only GetProcessVersion, which
   m_Shellwait.ShellWait polls. It is C because Mono's DllImport loads a native library
   (libkernel32.so beside the program), which no managed code can provide.
   Returns a non-zero version while the process runs, 0 once it has ended (gone or a zombie). */
#include <stdio.h>

int GetProcessVersion(int pid)
{
    char path[64], state = 0;
    FILE *f;
    snprintf(path, sizeof path, "/proc/%d/stat", pid);
    f = fopen(path, "r");
    if (!f)
        return 0;
    if (fscanf(f, "%*d (%*[^)]) %c", &state) != 1)
        state = 0;
    fclose(f);
    return (state == 0 || state == 'Z') ? 0 : 0x00060000;
}
