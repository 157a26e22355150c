/* Stand-in for kernel32.dll on Linux: GetShortPathNameA alone. Linux has no short names, so
 * the path is copied back as it is when the file exists; 0 when it does not (or the buffer is
 * too small), as the Windows call answers. */
#include <string.h>
#include <unistd.h>

unsigned int GetShortPathNameA(const char *longpath, char *shortpath, unsigned int size)
{
    size_t length;

    if (!longpath || access(longpath, F_OK) != 0)
        return 0;
    length = strlen(longpath);
    if (length + 1 > size)
        return (unsigned int)length + 1;
    memcpy(shortpath, longpath, length + 1);
    return (unsigned int)length;
}
