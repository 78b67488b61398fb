/* Stands in for ShellExecuteA of the Windows shell32.dll (016 starts the suite's programs with
 * it; 017, 018, 020, 024 open help files, volumes, logs): a .exe (a program of this suite, in
 * install/) starts under mono; another file goes to the desktop's opener (xdg-open) where there is
 * one. Returns 42 (above 32: success) when the file is there, 2 (file not found) when it isn't.
 * The directory argument ("C:\" is "/") is the started program's working directory.
 * Built by build.sh to build/native/libshell32.so. */
#include "winproc.h"
#include <pthread.h>
#include <stdint.h>
#include <sys/wait.h>

#define SE_ERR_FNF 2
#define SUCCESS 42

static void *reap(void *arg)
{
    waitpid((pid_t)(intptr_t)arg, NULL, 0);
    return NULL;
}

/* The opener, when one is on the PATH (its file then in opener). */
static char opener[4200];

static int have_opener(void)
{
    const char *path = getenv("PATH");
    char dir[4096];
    const char *p = path, *e;
    while (p && *p) {
        e = strchr(p, ':');
        snprintf(dir, sizeof dir, "%.*s", (int)(e ? e - p : (long)strlen(p)), p);
        snprintf(opener, sizeof opener, "%s/xdg-open", *dir ? dir : ".");
        if (access(opener, X_OK) == 0) return 1;
        p = e ? e + 1 : NULL;
    }
    return 0;
}

int32_t ShellExecuteA(int32_t hwnd, const char *lpOperation, const char *lpFile, const char *lpParameters,
                      const char *lpDirectory, int32_t nShowCmd)
{
    char *file = local_path(lpFile), *cmd;
    pid_t pid = -1;
    pthread_t t;
    if (!*file || access(file, F_OK) != 0) { free(file); return SE_ERR_FNF; }
    cmd = malloc(strlen(file) + strlen(lpParameters ? lpParameters : "") + sizeof opener + 16);
    if (ends_with_exe(file)) {
        sprintf(cmd, "\"%s\" %s", file, lpParameters ? lpParameters : "");
        pid = suite_spawn(cmd, lpDirectory);
    } else if (have_opener()) {
        sprintf(cmd, "\"%s\" \"%s\"", opener, file);
        pid = suite_spawn(cmd, lpDirectory);
    }
    if (pid > 0 && pthread_create(&t, NULL, reap, (void *)(intptr_t)pid) == 0) pthread_detach(t);
    free(cmd);
    free(file);
    return SUCCESS;
}
