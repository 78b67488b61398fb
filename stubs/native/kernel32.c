/* Stands in for the Windows kernel32.dll functions that the programs declare and call
 * (Lib "kernel32" / "Kernel32.dll"). Built by build.sh to build/native/libkernel32.so (and
 * libKernel32.so for the capitalised name).
 *
 * Sleep; CreateProcessA runs the command line for real: a .exe (a program of this suite, e.g. in
 * install/) runs under mono, another existing file runs as it is, a program that isn't there fails
 * as on Windows (FALSE); WaitForSingleObject waits for it, CloseHandle
 * closes the handle; OpenProcess opens a running process for psapi; GetDiskFreeSpaceExA gives the
 * file system's real figures; GlobalMemoryStatus this machine's memory (values a 32-bit caller
 * can hold are capped at 2 GB - 1, as Windows does for such programs).
 * Paths and command lines may use backslashes and a drive letter ("C:\x" is "/x").
 * Handles: a started process is 0x10000000 + pid, an opened one 0x20000000 + pid. */
#include "winproc.h"
#include <errno.h>
#include <pthread.h>
#include <signal.h>
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/statvfs.h>
#include <sys/sysinfo.h>
#include <sys/types.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

#define CHILD_HANDLE 0x10000000
#define OPEN_HANDLE 0x20000000
#define WAIT_OBJECT_0 0
#define WAIT_TIMEOUT 0x102
#define WAIT_FAILED (-1)
#define INFINITE (-1)

typedef struct { int32_t hProcess, hThread, dwProcessId, dwThreadId; } PROCESS_INFORMATION;
typedef struct {
    uint32_t dwLength, dwMemoryLoad, dwTotalPhys, dwAvailPhys, dwTotalPageFile, dwAvailPageFile,
        dwTotalVirtual, dwAvailVirtual;
} MEMORYSTATUS;

void Sleep(int32_t ms)
{
    struct timespec t;
    if (ms < 0) ms = 0;
    t.tv_sec = ms / 1000;
    t.tv_nsec = (long)(ms % 1000) * 1000000L;
    while (nanosleep(&t, &t) == -1 && errno == EINTR) ;
}

/* Started processes and whether they have ended. */
#define MAX_CHILDREN 256
static struct { pid_t pid; int ended; } children[MAX_CHILDREN];
static pthread_mutex_t children_lock = PTHREAD_MUTEX_INITIALIZER;

static int child_slot(pid_t pid)
{
    int i;
    for (i = 0; i < MAX_CHILDREN; i++) if (children[i].pid == pid) return i;
    return -1;
}

int32_t CreateProcessA(int32_t lpApplicationName, const char *lpCommandLine, int32_t lpProcessAttributes,
                       int32_t lpThreadAttributes, int32_t bInheritHandles, int32_t dwCreationFlags,
                       int32_t lpEnvironment, int32_t lpCurrentDirectory, void *lpStartupInfo,
                       PROCESS_INFORMATION *lpProcessInformation)
{
    pid_t pid = suite_spawn(lpCommandLine, NULL);
    int slot;
    if (pid < 0) return 0;
    pthread_mutex_lock(&children_lock);
    slot = child_slot(0);
    if (slot >= 0) { children[slot].pid = pid; children[slot].ended = 0; }
    pthread_mutex_unlock(&children_lock);
    if (lpProcessInformation) {
        lpProcessInformation->hProcess = CHILD_HANDLE + pid;
        lpProcessInformation->hThread = CHILD_HANDLE + pid;
        lpProcessInformation->dwProcessId = pid;
        lpProcessInformation->dwThreadId = pid;
    }
    return 1;
}

/* Whether the started process pid has ended (reaping it). */
static int child_ended(pid_t pid)
{
    int slot, status, ended;
    pid_t r;
    pthread_mutex_lock(&children_lock);
    slot = child_slot(pid);
    ended = slot < 0 || children[slot].ended;
    if (!ended) {
        r = waitpid(pid, &status, WNOHANG);
        /* ECHILD: someone else (the runtime) reaped it already */
        if (r == pid || (r == -1 && errno == ECHILD && kill(pid, 0) == -1)) ended = children[slot].ended = 1;
    }
    pthread_mutex_unlock(&children_lock);
    return ended;
}

int32_t WaitForSingleObject(int32_t hHandle, int32_t dwMilliseconds)
{
    pid_t pid;
    struct timespec start, now;
    if ((hHandle & 0x70000000) != CHILD_HANDLE) return WAIT_FAILED;
    pid = hHandle - CHILD_HANDLE;
    pthread_mutex_lock(&children_lock);
    if (child_slot(pid) < 0) { pthread_mutex_unlock(&children_lock); return WAIT_FAILED; }
    pthread_mutex_unlock(&children_lock);
    clock_gettime(CLOCK_MONOTONIC, &start);
    for (;;) {
        if (child_ended(pid)) return WAIT_OBJECT_0;
        clock_gettime(CLOCK_MONOTONIC, &now);
        if (dwMilliseconds != INFINITE &&
            (now.tv_sec - start.tv_sec) * 1000 + (now.tv_nsec - start.tv_nsec) / 1000000 >= dwMilliseconds)
            return WAIT_TIMEOUT;
        Sleep(10);
    }
}

static void *reap(void *arg)
{
    waitpid((pid_t)(intptr_t)arg, NULL, 0);
    return NULL;
}

int32_t CloseHandle(int32_t hObject)
{
    int slot;
    pid_t pid;
    pthread_t t;
    if ((hObject & 0x70000000) == OPEN_HANDLE) return 1;
    if ((hObject & 0x70000000) != CHILD_HANDLE) return 0;
    pid = hObject - CHILD_HANDLE;
    pthread_mutex_lock(&children_lock);
    slot = child_slot(pid);
    if (slot >= 0) {
        /* a process still running is reaped when it ends */
        if (!children[slot].ended && waitpid(pid, NULL, WNOHANG) == 0 &&
            pthread_create(&t, NULL, reap, (void *)(intptr_t)pid) == 0)
            pthread_detach(t);
        children[slot].pid = 0;
    }
    pthread_mutex_unlock(&children_lock);
    return slot >= 0;
}

/* A process that can be looked at (one with a command line: not a kernel thread). */
int32_t OpenProcess(int32_t dwDesiredAccess, int32_t bInheritHandle, int32_t dwProcessId)
{
    char path[64], c;
    FILE *f;
    int ok;
    if (dwProcessId <= 0 || dwProcessId >= CHILD_HANDLE) return 0;
    snprintf(path, sizeof path, "/proc/%d/cmdline", dwProcessId);
    f = fopen(path, "r");
    if (!f) return 0;
    ok = fread(&c, 1, 1, f) == 1;
    fclose(f);
    return ok ? OPEN_HANDLE + dwProcessId : 0;
}

int64_t GetDiskFreeSpaceExA(const char *lpDirectoryName, int64_t *lpFreeBytesAvailableToCaller,
                            int64_t *lpTotalNumberOfBytes, int64_t *lpTotalNumberOfFreeBytes)
{
    struct statvfs s;
    char *path = local_path(lpDirectoryName && *lpDirectoryName ? lpDirectoryName : ".");
    int r = statvfs(*path ? path : "/", &s);
    free(path);
    if (r != 0) return 0;
    if (lpFreeBytesAvailableToCaller) *lpFreeBytesAvailableToCaller = (int64_t)s.f_bavail * s.f_frsize;
    if (lpTotalNumberOfBytes) *lpTotalNumberOfBytes = (int64_t)s.f_blocks * s.f_frsize;
    if (lpTotalNumberOfFreeBytes) *lpTotalNumberOfFreeBytes = (int64_t)s.f_bfree * s.f_frsize;
    return 1;
}

static uint32_t cap(unsigned long long v)
{
    return v > 0x7FFFFFFFULL ? 0x7FFFFFFFU : (uint32_t)v;
}

/* "MemAvailable:  123 kB" of /proc/meminfo in bytes, or the fallback. */
static unsigned long long meminfo(const char *key, unsigned long long fallback)
{
    char line[256];
    unsigned long long kb;
    size_t n = strlen(key);
    FILE *f = fopen("/proc/meminfo", "r");
    if (!f) return fallback;
    while (fgets(line, sizeof line, f))
        if (!strncmp(line, key, n) && line[n] == ':' && sscanf(line + n + 1, "%llu", &kb) == 1) {
            fclose(f);
            return kb * 1024;
        }
    fclose(f);
    return fallback;
}

void GlobalMemoryStatus(MEMORYSTATUS *m)
{
    struct sysinfo si;
    unsigned long long total, avail, swap, swapfree;
    if (!m) return;
    sysinfo(&si);
    total = (unsigned long long)si.totalram * si.mem_unit;
    avail = meminfo("MemAvailable", (unsigned long long)si.freeram * si.mem_unit);
    swap = (unsigned long long)si.totalswap * si.mem_unit;
    swapfree = (unsigned long long)si.freeswap * si.mem_unit;
    m->dwLength = sizeof *m;
    m->dwMemoryLoad = total ? (uint32_t)(100 - avail * 100 / total) : 0;
    m->dwTotalPhys = cap(total);
    m->dwAvailPhys = cap(avail);
    m->dwTotalPageFile = cap(total + swap);
    m->dwAvailPageFile = cap(avail + swapfree);
    m->dwTotalVirtual = 0x7FFE0000U;
    m->dwAvailVirtual = cap(avail < 0x7FFE0000ULL ? avail : 0x7FFE0000ULL);
}
