/* Stands in for the Windows psapi.dll functions that IsProgramRunning (017, 018 modListNT.vb)
 * calls: EnumProcesses lists this machine's processes, EnumProcessModules gives a process its one
 * main module, GetModuleFileNameExA that module's file: for a program of this suite running under
 * mono its .exe path (not mono's), for any other process its executable.
 * Process handles are those of kernel32's OpenProcess (0x20000000 + pid).
 * Built by build.sh to build/native/libpsapi.so. */
#include <ctype.h>
#include <dirent.h>
#include <limits.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define OPEN_HANDLE 0x20000000
#define MAIN_MODULE 0x400000
#define MAX_PATH 260

int32_t EnumProcesses(int32_t *lpidProcess, int32_t cb, int32_t *cbNeeded)
{
    DIR *d = opendir("/proc");
    struct dirent *e;
    int32_t n = 0;
    if (!d) return 0;
    while ((e = readdir(d)) && (n + 1) * 4 <= cb) {
        if (!isdigit((unsigned char)e->d_name[0])) continue;
        lpidProcess[n++] = atoi(e->d_name);
    }
    closedir(d);
    if (cbNeeded) *cbNeeded = n * 4;
    return 1;
}

static int pid_of(int32_t hProcess)
{
    return (hProcess & 0x70000000) == OPEN_HANDLE ? hProcess - OPEN_HANDLE : 0;
}

int32_t EnumProcessModules(int32_t hProcess, int32_t *lphModule, int32_t cb, int32_t *lpcbNeeded)
{
    char path[64];
    int pid = pid_of(hProcess);
    if (pid <= 0) return 0;
    snprintf(path, sizeof path, "/proc/%d", pid);
    if (access(path, F_OK) != 0) return 0;
    if (lphModule && cb >= 4) lphModule[0] = MAIN_MODULE;
    if (lpcbNeeded) *lpcbNeeded = 4;
    return 1;
}

/* The main module's file of process pid into out: the assembly mono runs, else the executable. */
static int module_file(int pid, char *out, size_t size)
{
    char path[64], exe[PATH_MAX], args[8192], cwd[PATH_MAX], *a, *end;
    const char *base;
    ssize_t n;
    size_t len;
    FILE *f;
    snprintf(path, sizeof path, "/proc/%d/exe", pid);
    n = readlink(path, exe, sizeof exe - 1);
    exe[n > 0 ? n : 0] = 0;
    base = strrchr(exe, '/') ? strrchr(exe, '/') + 1 : exe;
    snprintf(path, sizeof path, "/proc/%d/cmdline", pid);
    f = fopen(path, "r");
    if (!f) return -1;
    len = fread(args, 1, sizeof args - 1, f);
    fclose(f);
    if (len == 0) return -1;
    args[len] = 0;
    end = args + len;
    if (!*exe || !strncmp(base, "mono", 4)) {
        /* mono [options] program.exe [arguments]: the first word after the options */
        for (a = args + strlen(args) + 1; a < end; a += strlen(a) + 1) {
            if (*a == '-') continue;
            if (*a == '/') snprintf(out, size, "%s", a);
            else {
                snprintf(path, sizeof path, "/proc/%d/cwd", pid);
                n = readlink(path, cwd, sizeof cwd - 1);
                cwd[n > 0 ? n : 0] = 0;
                snprintf(out, size, "%s/%s", cwd, a);
            }
            return 0;
        }
    }
    snprintf(out, size, "%s", *exe ? exe : args);
    return 0;
}

int32_t GetModuleFileNameExA(int32_t hProcess, int32_t hModule, char *lpFilename, int32_t nSize)
{
    char file[PATH_MAX];
    size_t n;
    int pid = pid_of(hProcess);
    if (pid <= 0 || !lpFilename || nSize <= 0 || module_file(pid, file, sizeof file) != 0) return 0;
    /* the callers' buffers hold MAX_PATH characters */
    n = strlen(file);
    if (n > (size_t)nSize - 1) n = nSize - 1;
    if (n > MAX_PATH - 1) n = MAX_PATH - 1;
    memcpy(lpFilename, file, n);
    lpFilename[n] = 0;
    return (int32_t)n;
}
