/* Stand-in for the Windows shell32 calls the programs make, built as libshell32.so.
   ShellExecute starts a program with its parameters, or hands a document, folder or URL to the
   desktop's opener (xdg-open); IsUserAnAdmin tells whether the program runs as root. */
#define _GNU_SOURCE
#include <fcntl.h>
#include <stdio.h>
#include <strings.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>
#include "unixpath.h"

#define SE_ERR_FNF 2      /* file not found */
#define SE_ERR_NOASSOC 31 /* nothing to open it with */
#define SE_STARTED 33     /* any value above 32 means started */

int ShellExecuteA(int window, const char *operation, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char path[4096], folder[4096];
    struct stat st;
    int url, program, pipe_fds[2], error = 0, status;
    pid_t child;
    if (file == NULL || *file == '\0') return SE_ERR_FNF;
    url = strstr(file, "://") != NULL || strncasecmp(file, "mailto:", 7) == 0;
    if (url) snprintf(path, sizeof path, "%s", file);
    else unix_path(file, path, sizeof path);
    if (!url && stat(path, &st) != 0) return SE_ERR_FNF;
    program = !url && S_ISREG(st.st_mode) && access(path, X_OK) == 0
              && (operation == NULL || strcasecmp(operation, "open") == 0);
    unix_path(directory, folder, sizeof folder);
    if (pipe2(pipe_fds, O_CLOEXEC) != 0) return 0;
    /* The started program is the child of a child that ends at once, so none is left to reap;
       a failed exec reports its error through the pipe. */
    if ((child = fork()) == 0) {
        if (fork() == 0) {
            setsid();
            if (directory == NULL || *directory == '\0' || chdir(folder) == 0) {
                if (program)
                    execl("/bin/sh", "sh", "-c", "exec \"$0\" $1", path,
                          parameters ? parameters : "", (char *)NULL);
                else
                    execlp("xdg-open", "xdg-open", path, (char *)NULL);
            }
            error = 1;
            write(pipe_fds[1], &error, sizeof error);
            _exit(127);
        }
        _exit(0);
    }
    close(pipe_fds[1]);
    if (child > 0) waitpid(child, &status, 0);
    if (child < 0 || read(pipe_fds[0], &error, sizeof error) == sizeof error) error = 1;
    close(pipe_fds[0]);
    return error ? SE_ERR_NOASSOC : SE_STARTED;
}

int IsUserAnAdmin(void) { return geteuid() == 0; }
