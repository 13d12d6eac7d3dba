/*
 * Stand-in for SHGetFileInfo of Windows' shell32.dll, for Mono on Linux. The build compiles it to
 * libshell32.so beside the program. There is no shell here to give file icons, so it answers 0,
 * which frmMain takes as "no icon" and shows the row without one.
 */
#include <stdint.h>

intptr_t SHGetFileInfo(const char *path, int attributes, void *info, int size, int flags)
{
    (void)path; (void)attributes; (void)info; (void)size; (void)flags;
    return 0;
}
