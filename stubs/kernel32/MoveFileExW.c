/*
 * Stand-in for kernel32.dll's MoveFileExW, the one Windows call the program makes
 * (frmMain.PublishWithRetry). Not part of the program: it lets the program publish its files
 * under Mono on Linux. Built as a shared library and loaded with LD_PRELOAD, so Mono, which
 * sends kernel32.dll to __Internal, finds the symbol in the process.
 *
 * Mono hands the two paths over as UTF-8 char* with the backslashes the program joins paths
 * with; they are turned into slashes. The first path is renamed onto the second. An existing
 * second path is replaced only with MOVEFILE_REPLACE_EXISTING, else the call fails with EEXIST.
 * Returns nonzero on success, zero on failure with errno set (Marshal.GetLastWin32Error).
 */
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define MOVEFILE_REPLACE_EXISTING 0x1

static char *unix_path(const char *path)
{
    char *copy = strdup(path);
    for (char *p = copy; p != NULL && *p != '\0'; p++) {
        if (*p == '\\') *p = '/';
    }
    return copy;
}

int MoveFileExW(const char *existing, const char *target, unsigned int flags)
{
    if (existing == NULL || target == NULL) {
        errno = EINVAL;
        return 0;
    }
    char *from = unix_path(existing);
    char *to = unix_path(target);
    int ok = 0;
    if (from == NULL || to == NULL) {
        errno = ENOMEM;
    } else if (!(flags & MOVEFILE_REPLACE_EXISTING) && access(to, F_OK) == 0) {
        errno = EEXIST;
    } else {
        ok = rename(from, to) == 0;
    }
    int saved = errno;
    free(from);
    free(to);
    errno = saved;
    return ok;
}
