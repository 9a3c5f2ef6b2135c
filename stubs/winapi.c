/*
 * A plain stand-in for the Windows API, for running the program under Mono on Linux.
 * It is not Windows: it answers the calls the program makes (kernel32, ntdll, advapi32, netapi32,
 * iphlpapi, user32, shell32, winmm) from /proc and from two text files, services.txt and
 * shares.txt, in the folder named by WINAPI_STANDIN_DIR (else the working folder).
 * WhatsGoingOnInMyPC.exe.config sends the Windows library names here.
 * Structures are laid out as the program's own declarations marshal them under 64-bit Mono.
 */
#include <ctype.h>
#include <dirent.h>
#include <errno.h>
#include <pthread.h>
#include <signal.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <time.h>
#include <unistd.h>
#include <mono/jit/jit.h>
#include <mono/metadata/appdomain.h>
#include <mono/metadata/assembly.h>
#include <mono/metadata/class.h>
#include <mono/metadata/image.h>
#include <mono/metadata/object.h>

typedef uint16_t WCHAR;

/* ---- handles: small non-zero numbers ---- */
enum { H_FREE, H_PROCESS, H_SNAPSHOT, H_SCM, H_SERVICE, H_THREAD };
#define MAX_HANDLES 4096
typedef struct { int kind; int id; int *pids; int count; int pos; char name[256]; } Handle;
static Handle handles[MAX_HANDLES];
static pthread_mutex_t handle_lock = PTHREAD_MUTEX_INITIALIZER;

static intptr_t new_handle(int kind, int id, const char *name)
{
    pthread_mutex_lock(&handle_lock);
    for (int i = 1; i < MAX_HANDLES; i++) {
        if (handles[i].kind == H_FREE) {
            memset(&handles[i], 0, sizeof(Handle));
            handles[i].kind = kind;
            handles[i].id = id;
            if (name) snprintf(handles[i].name, sizeof handles[i].name, "%s", name);
            pthread_mutex_unlock(&handle_lock);
            return i;
        }
    }
    pthread_mutex_unlock(&handle_lock);
    return 0;
}

static Handle *get_handle(intptr_t h, int kind)
{
    if (h <= 0 || h >= MAX_HANDLES || handles[h].kind != kind) return NULL;
    return &handles[h];
}

static void free_handle(intptr_t h)
{
    if (h <= 0 || h >= MAX_HANDLES) return;
    pthread_mutex_lock(&handle_lock);
    free(handles[h].pids);
    handles[h].pids = NULL;
    handles[h].kind = H_FREE;
    pthread_mutex_unlock(&handle_lock);
}

/* ---- helpers ---- */
static const char *data_path(const char *file, char *buf, size_t size)
{
    const char *dir = getenv("WINAPI_STANDIN_DIR");
    snprintf(buf, size, "%s/%s", dir && *dir ? dir : ".", file);
    return buf;
}

/* UTF-8 to UTF-16 into out (NUL-terminated); returns the units written with the NUL. */
static size_t to_utf16(const char *s, WCHAR *out)
{
    size_t n = 0;
    const unsigned char *p = (const unsigned char *)s;
    while (*p) {
        uint32_t c = *p++;
        if (c >= 0xF0 && p[0] && p[1] && p[2]) { c = ((c & 7) << 18) | ((p[0] & 63) << 12) | ((p[1] & 63) << 6) | (p[2] & 63); p += 3; }
        else if (c >= 0xE0 && p[0] && p[1]) { c = ((c & 15) << 12) | ((p[0] & 63) << 6) | (p[1] & 63); p += 2; }
        else if (c >= 0xC0 && p[0]) { c = ((c & 31) << 6) | (p[0] & 63); p += 1; }
        if (c >= 0x10000) {
            c -= 0x10000;
            if (out) { out[n] = 0xD800 | (c >> 10); out[n + 1] = 0xDC00 | (c & 0x3FF); }
            n += 2;
        } else {
            if (out) out[n] = (WCHAR)c;
            n++;
        }
    }
    if (out) out[n] = 0;
    return n + 1;
}

/* UTF-16 to UTF-8 (BMP), for names passed as LPWStr. */
static void from_utf16(const WCHAR *w, char *out, size_t size)
{
    size_t n = 0;
    for (; w && *w && n + 4 < size; w++) {
        WCHAR c = *w;
        if (c < 0x80) out[n++] = (char)c;
        else if (c < 0x800) { out[n++] = 0xC0 | (c >> 6); out[n++] = 0x80 | (c & 63); }
        else { out[n++] = 0xE0 | (c >> 12); out[n++] = 0x80 | ((c >> 6) & 63); out[n++] = 0x80 | (c & 63); }
    }
    out[n] = 0;
}

/* Reads /proc/PID/stat fields after the command name: field 3 (state) is index 0. */
static int proc_stat(int pid, unsigned long long *fields, int count)
{
    char path[64], line[1024];
    snprintf(path, sizeof path, "/proc/%d/stat", pid);
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    char *ok = fgets(line, sizeof line, f);
    fclose(f);
    char *p = ok ? strrchr(line, ')') : NULL;
    if (!p) return 0;
    p += 2;
    for (int i = 0; i < count; i++) {
        while (*p == ' ') p++;
        fields[i] = i == 0 ? (unsigned long long)*p : strtoull(p, NULL, 10);
        while (*p && *p != ' ') p++;
    }
    return 1;
}

static long long now_filetime(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_REALTIME, &ts);
    return ((long long)ts.tv_sec + 11644473600LL) * 10000000LL + ts.tv_nsec / 100;
}

static long long boot_filetime(void)
{
    double up = 0;
    FILE *f = fopen("/proc/uptime", "r");
    if (f) { if (fscanf(f, "%lf", &up) != 1) up = 0; fclose(f); }
    return now_filetime() - (long long)(up * 10000000.0);
}

/* ---- kernel32 ---- */
intptr_t OpenProcess(int access, int inherit, int pid)
{
    char path[64];
    struct stat st;
    snprintf(path, sizeof path, "/proc/%d", pid);
    if (pid <= 0 || stat(path, &st) != 0) return 0;
    return new_handle(H_PROCESS, pid, NULL);
}

int GetProcessTimes(intptr_t h, long long *creation, long long *exit_time, long long *kernel, long long *user)
{
    Handle *hp = get_handle(h, H_PROCESS);
    unsigned long long f[20];
    if (!hp || !proc_stat(hp->id, f, 20)) return 0;
    long long unit = 10000000LL / sysconf(_SC_CLK_TCK);
    *user = (long long)f[11] * unit;
    *kernel = (long long)f[12] * unit;
    *creation = boot_filetime() + (long long)f[19] * unit;
    *exit_time = 0;
    return 1;
}

int CloseHandle(intptr_t h)
{
    free_handle(h);
    return 1;
}

typedef struct {
    uint32_t dwSize, cntUsage, th32ProcessID;
    uintptr_t th32DefaultHeapID;
    uint32_t th32ModuleID, cntThreads, th32ParentProcessID;
    int32_t pcPriClassBase;
    uint32_t dwFlags;
    char szExeFile[260];
} PROCESSENTRY32;

intptr_t CreateToolhelp32Snapshot(int flags, int pid)
{
    if (!(flags & 2)) return -1;
    intptr_t h = new_handle(H_SNAPSHOT, 0, NULL);
    Handle *hp = get_handle(h, H_SNAPSHOT);
    DIR *d = opendir("/proc");
    struct dirent *e;
    int cap = 256;
    if (!hp || !d) { if (d) closedir(d); return -1; }
    hp->pids = malloc(cap * sizeof(int));
    while ((e = readdir(d))) {
        if (!isdigit((unsigned char)e->d_name[0])) continue;
        if (hp->count == cap) hp->pids = realloc(hp->pids, (cap *= 2) * sizeof(int));
        hp->pids[hp->count++] = atoi(e->d_name);
    }
    closedir(d);
    return h;
}

static int next_process(intptr_t h, PROCESSENTRY32 *pe)
{
    Handle *hp = get_handle(h, H_SNAPSHOT);
    unsigned long long f[18];
    while (hp && hp->pos < hp->count) {
        int pid = hp->pids[hp->pos++];
        char path[64], comm[260] = "";
        if (!proc_stat(pid, f, 18)) continue;
        snprintf(path, sizeof path, "/proc/%d/comm", pid);
        FILE *c = fopen(path, "r");
        if (c) { if (!fgets(comm, sizeof comm, c)) comm[0] = 0; fclose(c); }
        comm[strcspn(comm, "\n")] = 0;
        pe->th32ProcessID = pid;
        pe->th32ParentProcessID = (uint32_t)f[1];
        pe->cntThreads = (uint32_t)f[17];
        pe->pcPriClassBase = 8;
        snprintf(pe->szExeFile, sizeof pe->szExeFile, "%s", comm);
        return 1;
    }
    return 0;
}

int Process32First(intptr_t h, PROCESSENTRY32 *pe)
{
    Handle *hp = get_handle(h, H_SNAPSHOT);
    if (hp) hp->pos = 0;
    return next_process(h, pe);
}

int Process32Next(intptr_t h, PROCESSENTRY32 *pe) { return next_process(h, pe); }

/* MEMORYSTATUS as clsSystemUsage declares it: eight 32-bit values. */
int GlobalMemoryStatus(uint32_t *ms)
{
    char key[64];
    unsigned long long kb, total = 0, avail = 0, swap = 0, swapfree = 0;
    FILE *f = fopen("/proc/meminfo", "r");
    if (f) {
        while (fscanf(f, "%63s %llu kB\n", key, &kb) == 2) {
            if (!strcmp(key, "MemTotal:")) total = kb * 1024;
            else if (!strcmp(key, "MemAvailable:")) avail = kb * 1024;
            else if (!strcmp(key, "SwapTotal:")) swap = kb * 1024;
            else if (!strcmp(key, "SwapFree:")) swapfree = kb * 1024;
        }
        fclose(f);
    }
#define CAP(v) ((uint32_t)((v) > 0x7FFFFFFFULL ? 0x7FFFFFFFULL : (v)))
    ms[0] = 32;
    ms[1] = total ? (uint32_t)(100 - avail * 100 / total) : 0;
    ms[2] = CAP(total);
    ms[3] = CAP(avail);
    ms[4] = CAP(total + swap);
    ms[5] = CAP(avail + swapfree);
    ms[6] = 0x7FFFFFFF;
    ms[7] = 0x7FFFFFFF;
    return 1;
}

int GetShortPathNameA(const char *longpath, char *shortpath, int size)
{
    int n = (int)strlen(longpath);
    if (shortpath && size > n) memcpy(shortpath, longpath, n + 1);
    return size > n ? n : n + 1;
}

intptr_t OpenThread(int access, int inherit, int tid)
{
    char path[64], line[256];
    int tgid = 0;
    snprintf(path, sizeof path, "/proc/%d/status", tid);
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    while (fgets(line, sizeof line, f))
        if (sscanf(line, "Tgid: %d", &tgid) == 1) break;
    fclose(f);
    return tgid ? new_handle(H_THREAD, tgid, NULL) : 0;
}

int SuspendThread(intptr_t h)
{
    Handle *hp = get_handle(h, H_THREAD);
    return hp && kill(hp->id, SIGSTOP) == 0 ? 0 : -1;
}

int ResumeThread(intptr_t h)
{
    Handle *hp = get_handle(h, H_THREAD);
    return hp && kill(hp->id, SIGCONT) == 0 ? 1 : -1;
}

/* ---- ntdll ---- */
int NtQuerySystemInformation(int cls, void *buf, uint32_t len, uint32_t *retlen)
{
    if (cls == 2 && len >= 24) {
        /* SYSTEM_PERFORMANCE_INFORMATION: IdleTime, ReadTransferCount, WriteTransferCount */
        long long *v = buf;
        unsigned long long user, nice, sys, idle, iowait = 0, sread, swritten;
        char line[512], name[64];
        memset(buf, 0, len);
        FILE *f = fopen("/proc/stat", "r");
        if (f) {
            /* as on Windows, the idle time of all processors added up */
            if (fscanf(f, "cpu %llu %llu %llu %llu %llu", &user, &nice, &sys, &idle, &iowait) >= 4)
                v[0] = (long long)((idle + iowait) * (10000000ULL / sysconf(_SC_CLK_TCK)));
            fclose(f);
        }
        f = fopen("/proc/diskstats", "r");
        while (f && fgets(line, sizeof line, f)) {
            char sys_path[128];
            struct stat st;
            if (sscanf(line, "%*d %*d %63s %*u %*u %llu %*u %*u %*u %llu", name, &sread, &swritten) != 3) continue;
            snprintf(sys_path, sizeof sys_path, "/sys/block/%s", name);  /* whole disks only */
            if (strncmp(name, "loop", 4) == 0 || strncmp(name, "ram", 3) == 0 || stat(sys_path, &st) != 0) continue;
            v[1] += (long long)sread * 512;
            v[2] += (long long)swritten * 512;
        }
        if (f) fclose(f);
        if (retlen) *retlen = len;
        return 0;
    }
    if (cls == 3 && len >= 16) {
        /* SYSTEM_TIME_INFORMATION: liKeBootTime, liKeSystemTime */
        long long *v = buf;
        memset(buf, 0, len);
        v[0] = boot_filetime();
        v[1] = now_filetime();
        if (retlen) *retlen = len;
        return 0;
    }
    return (int)0xC0000004; /* STATUS_INFO_LENGTH_MISMATCH */
}

/* ---- advapi32: services are the lines of services.txt ---- */
/* name|display name|type|state|binary path|account[|description] */
typedef struct { char name[256], display[256], path[512], account[256], desc[512]; int type, state; } Service;

/* Splits line at '|' into up to max fields (the line is changed); returns how many. */
static int split_fields(char *line, char **fields, int max)
{
    int n = 0;
    while (n < max) {
        fields[n++] = line;
        line = strchr(line, '|');
        if (!line) break;
        *line++ = 0;
    }
    return n;
}

static int read_services(Service **out)
{
    char file[1024], line[1400], *f7[7];
    int n = 0, cap = 16;
    Service *s = malloc(cap * sizeof(Service));
    FILE *f = fopen(data_path("services.txt", file, sizeof file), "r");
    while (f && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (!line[0] || line[0] == '#') continue;
        int k = split_fields(line, f7, 7);
        if (k < 4) continue;
        if (n == cap) s = realloc(s, (cap *= 2) * sizeof(Service));
        memset(&s[n], 0, sizeof(Service));
        snprintf(s[n].name, sizeof s[n].name, "%s", f7[0]);
        snprintf(s[n].display, sizeof s[n].display, "%s", f7[1]);
        s[n].type = atoi(f7[2]);
        s[n].state = atoi(f7[3]);
        if (k > 4) snprintf(s[n].path, sizeof s[n].path, "%s", f7[4]);
        if (k > 5) snprintf(s[n].account, sizeof s[n].account, "%s", f7[5]);
        if (k > 6) snprintf(s[n].desc, sizeof s[n].desc, "%s", f7[6]);
        n++;
    }
    if (f) fclose(f);
    *out = s;
    return n;
}

/* The service a handle from OpenServiceA names, copied into *out; 0 (errno set) if it is gone. */
static int find_service(intptr_t h, Service *out)
{
    Handle *hp = get_handle(h, H_SERVICE);
    Service *s;
    int n = read_services(&s), found = 0;
    for (int i = 0; hp && i < n && !found; i++)
        if (strcasecmp(s[i].name, hp->name) == 0) { *out = s[i]; found = 1; }
    free(s);
    if (!found) errno = hp ? 1060 : 6; /* ERROR_SERVICE_DOES_NOT_EXIST, ERROR_INVALID_HANDLE */
    return found;
}

/* Writes services.txt again with the state field of the named service's line changed. */
static void write_state(const char *name, int state)
{
    char file[1024], tmp[1040], line[1400], copy[1400], *f7[7];
    FILE *in = fopen(data_path("services.txt", file, sizeof file), "r");
    snprintf(tmp, sizeof tmp, "%s.tmp", file);
    FILE *out = in ? fopen(tmp, "w") : NULL;
    while (out && fgets(line, sizeof line, in)) {
        snprintf(copy, sizeof copy, "%s", line);
        copy[strcspn(copy, "\r\n")] = 0;
        int k = copy[0] == '#' ? 0 : split_fields(copy, f7, 7);
        if (k < 4 || strcasecmp(f7[0], name) != 0) { fputs(line, out); continue; }
        fprintf(out, "%s|%s|%s|%d", f7[0], f7[1], f7[2], state);
        for (int i = 4; i < k; i++) fprintf(out, "|%s", f7[i]);
        fputc('\n', out);
    }
    if (in) fclose(in);
    if (out) { fclose(out); rename(tmp, file); }
}

intptr_t OpenSCManagerA(const char *machine, const char *db, int access) { return new_handle(H_SCM, 0, NULL); }

int CloseServiceHandle(intptr_t h)
{
    free_handle(h);
    return 1;
}

typedef struct {
    WCHAR *lpServiceName, *lpDisplayName;
    uint32_t dwServiceType, dwCurrentState, dwControlsAccepted, dwWin32ExitCode,
             dwServiceSpecificExitCode, dwCheckPoint, dwWaitHint;
} ENUM_SERVICE_STATUS;

int EnumServicesStatusW(intptr_t scm, int type, int state, void *buf, int size, int *needed, int *returned, int *resume)
{
    Service *s;
    int n = read_services(&s), count = 0;
    size_t bytes = 0;
    for (int pass = 0; pass < 2; pass++) {
        WCHAR *strings = (WCHAR *)((char *)buf + count * sizeof(ENUM_SERVICE_STATUS));
        int k = 0;
        for (int i = 0; i < n; i++) {
            int active = s[i].state != 1;
            if (!(s[i].type & type) || !((state & 1 && active) || (state & 2 && !active))) continue;
            if (pass == 0) {
                count++;
                bytes += sizeof(ENUM_SERVICE_STATUS) + (to_utf16(s[i].name, NULL) + to_utf16(s[i].display, NULL)) * sizeof(WCHAR);
                continue;
            }
            ENUM_SERVICE_STATUS *e = (ENUM_SERVICE_STATUS *)buf + k++;
            memset(e, 0, sizeof *e);
            e->lpServiceName = strings;
            strings += to_utf16(s[i].name, strings);
            e->lpDisplayName = strings;
            strings += to_utf16(s[i].display, strings);
            e->dwServiceType = s[i].type;
            e->dwCurrentState = s[i].state;
        }
        if (pass == 0) {
            *needed = (int)bytes;
            if (!scm || !buf || (size_t)size < bytes) { *returned = 0; free(s); return 0; }
        }
    }
    *returned = count;
    free(s);
    return 1;
}

intptr_t OpenServiceA(intptr_t scm, const char *name, int access)
{
    Service *s;
    int n = read_services(&s);
    intptr_t h = 0;
    for (int i = 0; i < n && !h; i++)
        if (strcasecmp(s[i].name, name) == 0) h = new_handle(H_SERVICE, i, s[i].name);
    free(s);
    return h;
}

typedef struct {
    uint32_t dwServiceType, dwStartType, dwErrorControl;
    WCHAR *lpBinaryPathName, *lpLoadOrderGroup;
    uint32_t dwTagId;
    WCHAR *lpDependencies, *lpServiceStartName, *lpDisplayName;
} QUERY_SERVICE_CONFIG;

int QueryServiceConfigW(intptr_t h, void *buf, int size, int *needed)
{
    Service sv, *found = find_service(h, &sv) ? &sv : NULL;
    size_t bytes = sizeof(QUERY_SERVICE_CONFIG);
    if (found)
        bytes += (to_utf16(found->path, NULL) + to_utf16("", NULL) * 2 + to_utf16(found->account, NULL) + to_utf16(found->display, NULL)) * sizeof(WCHAR);
    /* as on Windows, the needed size is told only when the buffer is too small */
    if (!buf || (size_t)size < bytes) { *needed = (int)bytes; errno = 122; return 0; } /* ERROR_INSUFFICIENT_BUFFER */
    QUERY_SERVICE_CONFIG *q = buf;
    memset(q, 0, sizeof *q);
    if (!found) return 0;
    WCHAR *w = (WCHAR *)(q + 1);
    q->dwServiceType = found->type;
    q->dwStartType = 2;
    q->dwErrorControl = 1;
    q->lpBinaryPathName = w; w += to_utf16(found->path, w);
    q->lpLoadOrderGroup = w; w += to_utf16("", w);
    q->lpDependencies = w; w += to_utf16("", w);
    q->lpServiceStartName = w; w += to_utf16(found->account, w);
    q->lpDisplayName = w; to_utf16(found->display, w);
    return 1;
}

/* Level 1 (SERVICE_CONFIG_DESCRIPTION): a pointer to the description, the seventh field. */
int QueryServiceConfig2W(intptr_t h, int level, void *buf, int size, int *needed)
{
    Service sv;
    if (!find_service(h, &sv)) return 0;
    if (level != 1) { errno = 87; return 0; } /* ERROR_INVALID_PARAMETER */
    size_t bytes = sizeof(WCHAR *) + (sv.desc[0] ? to_utf16(sv.desc, NULL) * sizeof(WCHAR) : 0);
    *needed = (int)bytes;
    if (!buf || (size_t)size < bytes) { errno = 122; return 0; } /* ERROR_INSUFFICIENT_BUFFER */
    WCHAR **description = buf;
    *description = NULL;
    if (sv.desc[0]) { *description = (WCHAR *)(description + 1); to_utf16(sv.desc, *description); }
    return 1;
}

typedef struct {
    uint32_t dwServiceType, dwCurrentState, dwControlsAccepted, dwWin32ExitCode,
             dwServiceSpecificExitCode, dwCheckPoint, dwWaitHint;
} SERVICE_STATUS;

/* A stopped service takes no control; a running or paused one can be stopped, and a Win32
   service (types 16 and 32) can also be paused and continued. */
static void fill_status(const Service *sv, SERVICE_STATUS *st)
{
    memset(st, 0, sizeof *st);
    st->dwServiceType = sv->type;
    st->dwCurrentState = sv->state;
    if (sv->state != 1) st->dwControlsAccepted = (sv->type & 0x30) ? 3 : 1; /* STOP | PAUSE_CONTINUE */
}

int QueryServiceStatus(intptr_t h, SERVICE_STATUS *st)
{
    Service sv;
    if (!find_service(h, &sv)) return 0;
    fill_status(&sv, st);
    return 1;
}

/* Controls 1 stop, 2 pause, 3 continue: the new state (1, 7, 4) is written to services.txt. */
int ControlService(intptr_t h, int control, SERVICE_STATUS *st)
{
    static const int new_state[4] = { 0, 1, 7, 4 };
    Service sv;
    if (!find_service(h, &sv)) return 0;
    fill_status(&sv, st);
    if (control < 1 || control > 3) { errno = 1052; return 0; } /* ERROR_INVALID_SERVICE_CONTROL */
    if (sv.state == 1) { errno = 1062; return 0; } /* ERROR_SERVICE_NOT_ACTIVE */
    if (!(st->dwControlsAccepted & (control == 1 ? 1 : 2))) { errno = 1052; return 0; }
    write_state(sv.name, sv.state = new_state[control]);
    fill_status(&sv, st);
    return 1;
}

int StartServiceA(intptr_t h, int argc, const char **argv)
{
    Service sv;
    if (!find_service(h, &sv)) return 0;
    if (sv.state != 1) { errno = 1056; return 0; } /* ERROR_SERVICE_ALREADY_RUNNING */
    write_state(sv.name, 4);
    return 1;
}

/* ---- netapi32: shares and connections are the lines of shares.txt ---- */
/* share|name|type|remark|path   and   conn|share|user|computer|opens|seconds */
typedef struct { int conn; char share[256], a[256], b[512]; long long type; int opens, seconds; char line[1400]; } ShareLine;

static int read_shares(ShareLine **out)
{
    char file[1024], line[1400];
    int n = 0, cap = 16;
    ShareLine *s = malloc(cap * sizeof(ShareLine));
    FILE *f = fopen(data_path("shares.txt", file, sizeof file), "r");
    while (f && fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        if (n == cap) s = realloc(s, (cap *= 2) * sizeof(ShareLine));
        ShareLine *l = &s[n];
        memset(l, 0, sizeof *l);
        snprintf(l->line, sizeof l->line, "%s", line);
        if (sscanf(line, "share|%255[^|]|%lld|%255[^|]|%511[^\n]", l->share, &l->type, l->a, l->b) >= 3) n++;
        else if (sscanf(line, "share|%255[^|]|%lld||%511[^\n]", l->share, &l->type, l->b) >= 2) n++;
        else if (sscanf(line, "conn|%255[^|]|%255[^|]|%511[^|]|%d|%d", l->share, l->a, l->b, &l->opens, &l->seconds) >= 3) { l->conn = 1; n++; }
        else if (sscanf(line, "conn|%255[^|]||%511[^|]|%d|%d", l->share, l->b, &l->opens, &l->seconds) >= 2) { l->conn = 1; n++; } /* no user */
        else { l->conn = -1; n++; } /* kept as it is when the file is written again */
    }
    if (f) fclose(f);
    *out = s;
    return n;
}

typedef struct {
    char *netname;
    uint32_t type;
    char *remark;
    uint32_t permissions, max_uses, current_uses;
    char *path, *passwd;
    uint32_t reserved;
    void *security_descriptor;
} SHARE_INFO_502;

int NetShareEnum(const char *server, int level, void **bufptr, int prefmax, int *read, int *total, void *resume)
{
    ShareLine *s;
    int n = read_shares(&s), count = 0;
    size_t bytes = 0;
    for (int i = 0; i < n; i++)
        if (s[i].conn == 0) { count++; bytes += sizeof(SHARE_INFO_502) + strlen(s[i].share) + strlen(s[i].a) + strlen(s[i].b) + 3; }
    SHARE_INFO_502 *e = calloc(1, bytes + 1);
    char *str = (char *)(e + count);
    for (int i = 0, k = 0; i < n; i++) {
        if (s[i].conn != 0) continue;
        SHARE_INFO_502 *si = &e[k++];
        si->type = (uint32_t)s[i].type;
        si->max_uses = 0xFFFFFFFF;
        for (int j = 0; j < n; j++)
            if (s[j].conn == 1 && strcmp(s[j].share, s[i].share) == 0) si->current_uses++;
        si->netname = strcpy(str, s[i].share); str += strlen(str) + 1;
        si->remark = strcpy(str, s[i].a); str += strlen(str) + 1;
        si->path = strcpy(str, s[i].b); str += strlen(str) + 1;
    }
    *bufptr = e;
    *read = *total = count;
    free(s);
    return 0;
}

typedef struct {
    uint32_t coni1_id, coni1_type, coni1_num_opens, coni1_num_users, coni1_time;
    WCHAR *coni1_username, *coni1_netname;
} CONNECTION_INFO_1;

int NetConnectionEnum(const WCHAR *server, const WCHAR *qualifier, int level, void **bufptr, int prefmax, int *read, int *total, void *resume)
{
    ShareLine *s;
    char share[256];
    int n = read_shares(&s), count = 0;
    size_t bytes = 0;
    from_utf16(qualifier, share, sizeof share);
    for (int i = 0; i < n; i++)
        if (s[i].conn == 1 && strcmp(s[i].share, share) == 0) {
            count++;
            bytes += sizeof(CONNECTION_INFO_1) + (to_utf16(s[i].a, NULL) + to_utf16(s[i].b, NULL)) * sizeof(WCHAR);
        }
    *bufptr = NULL;
    *read = *total = count;
    if (count) {
        CONNECTION_INFO_1 *c = calloc(1, bytes);
        WCHAR *w = (WCHAR *)(c + count);
        for (int i = 0, k = 0; i < n; i++) {
            if (s[i].conn != 1 || strcmp(s[i].share, share) != 0) continue;
            c[k].coni1_id = k + 1;
            c[k].coni1_type = 0;
            c[k].coni1_num_opens = s[i].opens;
            c[k].coni1_num_users = 1;
            c[k].coni1_time = s[i].seconds;
            c[k].coni1_username = w; w += to_utf16(s[i].a, w);
            c[k].coni1_netname = w; w += to_utf16(s[i].b, w);
            k++;
        }
        *bufptr = c;
    }
    free(s);
    return 0;
}

int NetApiBufferFree(void *buf)
{
    free(buf);
    return 0;
}

/* Writes shares.txt again without the lines for which drop() is true; returns how many went. */
static int remove_share_lines(int (*drop)(ShareLine *, const char *), const char *what)
{
    ShareLine *s;
    char file[1024];
    int n = read_shares(&s), removed = 0;
    for (int i = 0; i < n; i++) removed += drop(&s[i], what);
    if (removed) {
        FILE *f = fopen(data_path("shares.txt", file, sizeof file), "w");
        for (int i = 0; f && i < n; i++)
            if (!drop(&s[i], what)) fprintf(f, "%s\n", s[i].line);
        if (f) fclose(f);
    }
    free(s);
    return removed;
}

static int is_share(ShareLine *l, const char *name) { return l->conn >= 0 && strcmp(l->share, name) == 0; }
/* A session goes when it is the client's (given as \\NAME) and the user's; an empty one matches all. */
static const char *del_client, *del_user;
static int is_session(ShareLine *l, const char *unused)
{
    return l->conn == 1 && (!*del_client || strcmp(l->b, del_client) == 0) && (!*del_user || strcmp(l->a, del_user) == 0);
}

/* Mono passes a Declare's ByVal String as UTF-8 (VBByRefStr), in a Unicode Declare too. */
int NetShareDel(const char *server, const char *netname, int reserved)
{
    return remove_share_lines(is_share, netname ? netname : "") ? 0 : 2310; /* NERR_NetNameNotFound */
}

int NetSessionDel(const char *server, const char *client, const char *user)
{
    del_client = client ? client + strspn(client, "\\") : "";
    del_user = user ? user : "";
    return remove_share_lines(is_session, "") ? 0 : 2312; /* NERR_ClientNameNotFound */
}

/* ---- iphlpapi: the machine's IPv4 TCP connections ---- */
int GetTcpTable(uint32_t *table, uint32_t *size, int order)
{
    static const uint32_t mib_state[12] = { 0, 5, 3, 4, 6, 7, 11, 1, 8, 10, 2, 9 };
    uint32_t rows[4096][5];
    unsigned int laddr, lport, raddr, rport, st;
    char line[512];
    uint32_t n = 0;
    FILE *f = fopen("/proc/net/tcp", "r");
    while (f && fgets(line, sizeof line, f) && n < 4096) {
        if (sscanf(line, " %*d: %x:%x %x:%x %x", &laddr, &lport, &raddr, &rport, &st) != 5) continue;
        rows[n][0] = st < 12 ? mib_state[st] : 1;
        rows[n][1] = laddr;
        rows[n][2] = ((lport & 0xFF) << 8) | (lport >> 8);
        rows[n][3] = raddr;
        rows[n][4] = ((rport & 0xFF) << 8) | (rport >> 8);
        n++;
    }
    if (f) fclose(f);
    uint32_t needed = 4 + n * 20;
    if (!table || *size < needed) { *size = needed; return 122; } /* ERROR_INSUFFICIENT_BUFFER */
    table[0] = n;
    memcpy(table + 1, rows, n * 20);
    *size = needed;
    return 0;
}

/* ---- user32 ---- */
static MonoProperty *find_property(MonoClass *c, const char *name)
{
    for (; c; c = mono_class_get_parent(c)) {
        MonoProperty *p = mono_class_get_property_from_name(c, name);
        if (p) return p;
    }
    return NULL;
}

static MonoObject *get_value(MonoObject *o, const char *name, void **args)
{
    MonoObject *exc = NULL;
    MonoProperty *p = o ? find_property(mono_object_get_class(o), name) : NULL;
    MonoObject *v = p ? mono_property_get_value(p, o, args, &exc) : NULL;
    return exc ? NULL : v;
}

typedef struct { int32_t flags; char *psz; int32_t lParam; int32_t x, y; int32_t vkDirection; } LVFINDINFO;

/* LVM_FINDITEM: the first item after wParam whose text is psz, in the ListView behind hwnd. */
int SendMessageA(intptr_t hwnd, int msg, int wparam, LVFINDINFO *info)
{
    if (msg != 0x1000 + 13 || !info || !info->psz) return -1;
    MonoImage *image = mono_image_loaded("System.Windows.Forms");
    MonoClass *control = image ? mono_class_from_name(image, "System.Windows.Forms", "Control") : NULL;
    MonoMethod *from_handle = control ? mono_class_get_method_from_name(control, "FromHandle", 1) : NULL;
    MonoObject *exc = NULL;
    void *args[1] = { &hwnd };
    MonoObject *view = from_handle ? mono_runtime_invoke(from_handle, NULL, args, &exc) : NULL;
    MonoObject *items = exc ? NULL : get_value(view, "Items", NULL);
    MonoObject *count = get_value(items, "Count", NULL);
    int total = count ? *(int *)mono_object_unbox(count) : 0;
    for (int i = wparam + 1; i < total; i++) {
        void *index[1] = { &i };
        MonoObject *text = get_value(get_value(items, "Item", index), "Text", NULL);
        char *s = text ? mono_string_to_utf8((MonoString *)text) : NULL;
        int same = s && strcmp(s, info->psz) == 0;
        mono_free(s);
        if (same) return i;
    }
    return -1;
}

int DestroyIcon(intptr_t icon) { return 1; }

/* ---- shell32 ---- */
intptr_t ShellExecuteA(intptr_t hwnd, const char *op, const char *file, const char *params, const char *dir, int show) { return 42; }
intptr_t ExtractIconA(intptr_t inst, const char *file, int index) { return 0; }

/* ---- winmm ---- */
int PlaySoundA(const char *sound, intptr_t module, int flags) { return 1; }

static uint32_t volume = 0xFFFFFFFF;
int waveOutGetVolume(intptr_t device, uint32_t *v) { *v = volume; return 0; }
int waveOutSetVolume(intptr_t device, uint32_t v) { volume = v; return 0; }

/* One MCI device: mode and position kept by the clock, length from the size at 128 kbit/s. */
static struct { char alias[64]; long long length, position, started; int mode; } mci; /* mode: 0 stopped, 1 playing, 2 paused */

static long long now_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec * 1000LL + ts.tv_nsec / 1000000;
}

static long long mci_position(void)
{
    if (mci.mode == 1) {
        long long p = mci.position + now_ms() - mci.started;
        if (p < mci.length) return p;
        mci.mode = 0;
        mci.position = mci.length;
    }
    return mci.position;
}

int mciSendStringA(const char *command, char *ret, int retlen, int callback)
{
    char verb[32] = "", alias[64] = "", rest[1024] = "", answer[64] = "";
    if (sscanf(command, "%31s %63s %1023[^\n]", verb, alias, rest) < 2) return 274; /* MCIERR_UNRECOGNIZED_COMMAND */
    if (!strcmp(verb, "open")) {
        const char *a = strstr(command, " alias ");
        char path[1024];
        struct stat st;
        if (!a) return 274;
        snprintf(path, sizeof path, "%.*s", (int)(a - command - 5), command + 5);
        for (char *c = path; *c; c++) if (*c == '\\') *c = '/';  /* the program's Windows paths */
        if (stat(path, &st) != 0) return 275; /* MCIERR_FILE_NOT_FOUND */
        if (st.st_size == 0) return 296;      /* MCIERR_INVALID_FILE: nothing in it to play */
        memset(&mci, 0, sizeof mci);
        snprintf(mci.alias, sizeof mci.alias, "%s", a + 7);
        mci.length = st.st_size / 16;
        return 0;
    }
    if (!mci.alias[0] || strcmp(alias, mci.alias) != 0) return 263; /* MCIERR_INVALID_DEVICE_NAME */
    if (!strcmp(verb, "close")) {
        memset(&mci, 0, sizeof mci);
    } else if (!strcmp(verb, "play")) {
        const char *from = strstr(rest, "from ");
        mci.position = from ? atoll(from + 5) : mci_position();
        if (mci.position >= mci.length) mci.position = 0;
        mci.started = now_ms();
        mci.mode = 1;
    } else if (!strcmp(verb, "pause")) {
        mci.position = mci_position();
        if (mci.mode == 1) mci.mode = 2;
    } else if (!strcmp(verb, "resume")) {
        if (mci.mode == 2) { mci.started = now_ms(); mci.mode = 1; }
    } else if (!strcmp(verb, "status")) {
        long long p = mci_position();
        if (!strcmp(rest, "mode")) snprintf(answer, sizeof answer, "%s", mci.mode == 1 ? "playing" : mci.mode == 2 ? "paused" : "stopped");
        else if (!strcmp(rest, "length")) snprintf(answer, sizeof answer, "%lld", mci.length);
        else if (!strcmp(rest, "position")) snprintf(answer, sizeof answer, "%lld", p);
        else return 274;
        if (ret && retlen > 0) snprintf(ret, retlen, "%s", answer);
    } else {
        return 274;
    }
    return 0;
}
