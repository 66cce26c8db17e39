/* Stand-in for the desktop's "open with the associated program" step of Process.Start.
 * Mono 6.8 never reaches its xdg-open fallback (w32process-unix.c: ShellExecuteEx goes to
 * "done" with ret still FALSE after finding the handler), so a URL, a .bat or a document
 * started with UseShellExecute fails. Preloaded into mono (LD_PRELOAD), this lets such a
 * target pass the runtime's file checks and execs `xdg-open <target>` from PATH in its place. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>
#include <sys/stat.h>

static int real_access(const char *path, int mode)
{
    static int (*real)(const char *, int);
    if (!real) real = (int (*)(const char *, int))dlsym(RTLD_NEXT, "access");
    return real(path, mode);
}

/* The target Windows would open by association, or NULL for a plain program. */
static const char *shell_target(const char *path)
{
    const char *url = strstr(path, "http://");
    if (!url) url = strstr(path, "https://");
    if (url) return url;
    if (real_access(path, F_OK) == 0 && real_access(path, X_OK) != 0) return path;  /* a .bat or document */
    return NULL;
}

int access(const char *path, int mode)
{
    if (strstr(path, "http://") || strstr(path, "https://")) return 0;
    if (real_access(path, mode) != 0 && !(mode == X_OK && shell_target(path))) return -1;
    return 0;
}

int stat(const char *path, struct stat *buf)
{
    static int (*real)(const char *, struct stat *);
    if (!real) real = (int (*)(const char *, struct stat *))dlsym(RTLD_NEXT, "stat");
    if (strstr(path, "http://") || strstr(path, "https://")) {
        memset(buf, 0, sizeof *buf);
        buf->st_mode = S_IFREG | 0755;
        return 0;
    }
    return real(path, buf);
}

int execve(const char *path, char *const argv[], char *const envp[])
{
    static int (*real)(const char *, char *const[], char *const[]);
    const char *target = shell_target(path);
    if (!real) real = (int (*)(const char *, char *const[], char *const[]))dlsym(RTLD_NEXT, "execve");
    if (target) {
        char *args[] = { "xdg-open", (char *)target, NULL };
        environ = (char **)envp;
        unsetenv("LD_PRELOAD");
        return execvp("xdg-open", args);
    }
    return real(path, argv, envp);
}
