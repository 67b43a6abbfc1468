/* Stand-in for the Windows kernel32 calls the programs make, built as libkernel32.so. Each does
   the same work with Linux means. A process handle is the process id itself, so nothing is held
   open between OpenProcess and CloseHandle. */
#define _GNU_SOURCE
#include <errno.h>
#include <signal.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>
#include "unixpath.h"

#define STILL_ACTIVE 259

void Sleep(int milliseconds)
{
    unsigned ms = (unsigned)milliseconds;
    struct timespec t = { ms / 1000, (long)(ms % 1000) * 1000000L };
    while (nanosleep(&t, &t) == -1 && errno == EINTR) {}
}

void RtlZeroMemory(void *destination, int length)
{
    if (length > 0) memset(destination, 0, (size_t)length);
}

int GetCurrentProcessId(void) { return getpid(); }

static int is_running(int pid)
{
    char name[64], line[512], *state;
    FILE *fp;
    snprintf(name, sizeof name, "/proc/%d/stat", pid);
    if ((fp = fopen(name, "r")) == NULL) return 0;
    state = fgets(line, sizeof line, fp) ? strrchr(line, ')') : NULL;
    fclose(fp);
    return state != NULL && state[1] == ' ' && state[2] != 'Z' && state[2] != 'X';
}

int OpenProcess(int access, short inherit, int pid)
{
    return pid > 0 && is_running(pid) ? pid : 0;
}

int CloseHandle(int handle) { return handle > 0; }

/* A child of this program is asked without being reaped (its status stays for its owner);
   of any other process only whether it still runs is known. */
int GetExitCodeProcess(int handle, int *exit_code)
{
    siginfo_t info;
    if (handle <= 0) return 0;
    info.si_pid = 0;
    if (waitid(P_PID, (id_t)handle, &info, WEXITED | WNOHANG | WNOWAIT) == 0)
        *exit_code = info.si_pid == 0 ? STILL_ACTIVE
                   : info.si_code == CLD_EXITED ? info.si_status : 128 + info.si_status;
    else
        *exit_code = is_running(handle) ? STILL_ACTIVE : 0;
    return 1;
}

int TerminateProcess(int handle, int exit_code)
{
    return handle > 0 && kill(handle, SIGKILL) == 0;
}

/* MEMORYSTATUS as 002_Common declares it: eight Int32 fields; sizes above 2 GB read as 2 GB. */
typedef struct {
    int32_t length, memory_load, total_phys, avail_phys, total_page_file, avail_page_file,
            total_virtual, avail_virtual;
} memory_status;

static int32_t clamp_kb(long long kb)
{
    long long bytes = kb * 1024;
    return bytes > INT32_MAX ? INT32_MAX : (int32_t)bytes;
}

void GlobalMemoryStatus(memory_status *status)
{
    long long total = 0, avail = 0, swap_total = 0, swap_free = 0, value;
    char line[256], key[64];
    FILE *fp = fopen("/proc/meminfo", "r");
    while (fp != NULL && fgets(line, sizeof line, fp) != NULL) {
        if (sscanf(line, "%63[^:]: %lld", key, &value) != 2) continue;
        if (strcmp(key, "MemTotal") == 0) total = value;
        else if (strcmp(key, "MemAvailable") == 0) avail = value;
        else if (strcmp(key, "SwapTotal") == 0) swap_total = value;
        else if (strcmp(key, "SwapFree") == 0) swap_free = value;
    }
    if (fp != NULL) fclose(fp);
    status->length = sizeof *status;
    status->memory_load = total > 0 ? (int32_t)((total - avail) * 100 / total) : 0;
    status->total_phys = clamp_kb(total);
    status->avail_phys = clamp_kb(avail);
    status->total_page_file = clamp_kb(total + swap_total);
    status->avail_page_file = clamp_kb(avail + swap_free);
    status->total_virtual = INT32_MAX;
    status->avail_virtual = clamp_kb(avail + swap_free);
}

/* The kind of file system the folder lies on, with the Windows numbers. */
#define DRIVE_NO_ROOT_DIR 1
#define DRIVE_FIXED 3
#define DRIVE_REMOTE 4
#define DRIVE_CDROM 5
#define DRIVE_RAMDISK 6

int GetDriveTypeA(const char *root)
{
    char path[4096];
    struct stat st;
    struct statfs fs;
    unix_path(root, path, sizeof path);
    if (stat(path, &st) != 0 || !S_ISDIR(st.st_mode) || statfs(path, &fs) != 0)
        return DRIVE_NO_ROOT_DIR;
    switch ((unsigned long)fs.f_type) {
    case 0x6969: case 0x517B: case 0xFF534D42: case 0xFE534D42: case 0x564C:
        return DRIVE_REMOTE; /* NFS, SMB, CIFS, SMB2, NCP */
    case 0x9660: case 0x15013346:
        return DRIVE_CDROM; /* ISO 9660, UDF */
    case 0x01021994: case 0x858458F6:
        return DRIVE_RAMDISK; /* tmpfs, ramfs */
    default:
        return DRIVE_FIXED;
    }
}

/* The user's locale (LC_ALL, else LANG) as a Windows locale id; English (US) when unset. */
int GetUserDefaultLCID(void)
{
    static const struct { const char *prefix; int lcid; } ids[] = {
        { "ja", 0x0411 }, { "ko", 0x0412 }, { "zh_TW", 0x0404 }, { "zh_HK", 0x0C04 },
        { "zh", 0x0804 }, { "en_GB", 0x0809 }, { "en", 0x0409 }, { "de", 0x0407 },
        { "fr", 0x040C }, { "it", 0x0410 }, { "es", 0x0C0A }, { "pt_BR", 0x0416 },
        { "pt", 0x0816 }, { "ru", 0x0419 },
    };
    const char *locale = getenv("LC_ALL");
    size_t i;
    if (locale == NULL || *locale == '\0') locale = getenv("LANG");
    for (i = 0; locale != NULL && i < sizeof ids / sizeof ids[0]; i++)
        if (strncmp(locale, ids[i].prefix, strlen(ids[i].prefix)) == 0) return ids[i].lcid;
    return 0x0409;
}
