/* Helpers of the native stand-ins (included by kernel32.c and shell32.c): Windows paths and
 * command lines of this suite started on this machine. Included first (it sets _GNU_SOURCE). */
#define _GNU_SOURCE
#include <errno.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/types.h>
#include <unistd.h>

extern char **environ;

/* A Windows path as a path of this machine: backslashes to slashes, "X:" dropped. */
static char *local_path(const char *s)
{
    char *p, *r;
    if (s && ((s[0] >= 'A' && s[0] <= 'Z') || (s[0] >= 'a' && s[0] <= 'z')) && s[1] == ':') s += 2;
    r = strdup(s ? s : "");
    for (p = r; *p; p++) if (*p == '\\') *p = '/';
    return r;
}

/* Splits a command line into words: blanks separate, double quotes group (and are removed). */
static char **split_words(const char *cmd, int *count)
{
    size_t len = strlen(cmd);
    char **argv = calloc(len / 2 + 3, sizeof *argv);
    char *buf = malloc(len + 1), *out;
    int n = 0, quoted = 0;
    const char *p = cmd;
    for (;;) {
        while (*p == ' ' || *p == '\t') p++;
        if (!*p) break;
        out = buf;
        while (*p && (quoted || (*p != ' ' && *p != '\t'))) {
            if (*p == '"') quoted = !quoted;
            else *out++ = *p;
            p++;
        }
        *out = 0;
        argv[n++] = strdup(buf);
    }
    free(buf);
    argv[n] = NULL;
    *count = n;
    return argv;
}

static int ends_with_exe(const char *s)
{
    size_t n = strlen(s);
    return n > 4 && !strcasecmp(s + n - 4, ".exe");
}

/* The program named by argv0 as a file here: as given, or with ".exe" added as Windows does. */
static char *find_program(const char *argv0)
{
    char *path = local_path(argv0), *withexe;
    if (access(path, F_OK) == 0) return path;
    withexe = malloc(strlen(path) + 5);
    sprintf(withexe, "%s.exe", path);
    free(path);
    if (access(withexe, F_OK) == 0) return withexe;
    free(withexe);
    return NULL;
}

/* Starts the command line (in dir where given); the child's pid, or -1 (errno set). */
static pid_t suite_spawn(const char *cmdline, const char *dir)
{
    int n, i, k = 0;
    char **words = split_words(cmdline ? cmdline : "", &n);
    char **argv, *program;
    pid_t pid = -1;
    posix_spawn_file_actions_t fa;
    if (n == 0) { free(words); errno = ENOENT; return -1; }
    program = find_program(words[0]);
    if (!program) {
        for (i = 0; i < n; i++) free(words[i]);
        free(words);
        errno = ENOENT;
        return -1;
    }
    argv = calloc(n + 2, sizeof *argv);
    if (ends_with_exe(program)) argv[k++] = "mono";
    argv[k++] = program;
    for (i = 1; i < n; i++) argv[k++] = words[i];
    argv[k] = NULL;
    posix_spawn_file_actions_init(&fa);
    (void)dir;
#ifdef __GLIBC__
    if (dir && *dir) {
        char *d = local_path(dir);
        if (access(d, X_OK) == 0) posix_spawn_file_actions_addchdir_np(&fa, d);
        free(d);
    }
#endif
    errno = posix_spawnp(&pid, argv[0], &fa, NULL, argv, environ);
    if (errno) pid = -1;
    posix_spawn_file_actions_destroy(&fa);
    free(program);
    for (i = 0; i < n; i++) free(words[i]);
    free(words);
    free(argv);
    return pid;
}

