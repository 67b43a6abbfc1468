/* Shared by the native stand-ins: turns a path the programs give in Windows form (backslashes)
   into the same path with slashes, as MONO_IOMAP does for the managed side. */
#ifndef UNIXPATH_H
#define UNIXPATH_H
#include <string.h>

static void unix_path(const char *name, char *path, size_t size)
{
    size_t i;
    if (name == NULL || *name == '\0') name = ".";
    for (i = 0; name[i] != '\0' && i + 1 < size; i++)
        path[i] = name[i] == '\\' ? '/' : name[i];
    path[i] = '\0';
}
#endif
