/*
 * Stand-in for kernel32.dll (Windows serial-port API) on Linux, built as libkernel32.so.
 * Mono loads it for the program's `Declare ... Lib "kernel32.dll"` statements.
 * Only the members valvinor calls: CreateFile, ReadFile, WriteFile, CloseHandle, ClearCommError,
 * PurgeComm, GetCommState, SetCommState, BuildCommDCB, SetCommTimeouts, GetCommTimeouts,
 * FlushFileBuffers, GetLastError, SetLastError (used by libsetupapi.so) and FormatMessage.
 *
 * The one serial port is the unit stand-in: while VALVINOR_UNIT_PORT is set, CreateFile of
 * "COMn" or "\\.\COMn" (n = VALVINOR_UNIT_COM, default 7) connects a TCP socket to
 * 127.0.0.1:VALVINOR_UNIT_PORT. Settings are read with getenv at call time.
 * Handles are small numbers from a table (the program keeps them in a 32-bit Integer).
 * Errors set a thread-local last error and errno (Mono's Marshal.GetLastWin32Error reads errno
 * after a Declare call, which VB marks SetLastError).
 * Strings: VB `Declare` (Ansi) and `Declare Auto` both marshal as 8-bit (UTF-8) char* on Mono/Linux.
 *
 * Loading: Debian's /etc/mono/config has a dllmap for "i:kernel32.dll" (dllentry lines only) that
 * sends every kernel32.dll import to "__Internal", the symbols already global in the process, so
 * Mono never opens libkernel32.so by name. Run with LD_PRELOAD=<abs path>/libkernel32.so (and
 * LD_LIBRARY_PATH=<this folder> for libsetupapi.so), or give valvinor.exe.config the line
 * <dllmap dll="kernel32.dll" target="libkernel32.so"/>.
 */
#include <ctype.h>
#include <errno.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>
#include <arpa/inet.h>
#include <netinet/in.h>
#include <netinet/tcp.h>
#include <sys/socket.h>

#define API __attribute__((visibility("default")))

enum { ERROR_SUCCESS = 0, ERROR_FILE_NOT_FOUND = 2, ERROR_PATH_NOT_FOUND = 3,
       ERROR_TOO_MANY_OPEN_FILES = 4, ERROR_ACCESS_DENIED = 5, ERROR_INVALID_HANDLE = 6,
       ERROR_NOT_ENOUGH_MEMORY = 8, ERROR_INVALID_DATA = 13, ERROR_INVALID_PARAMETER = 87,
       ERROR_INSUFFICIENT_BUFFER = 122, ERROR_NO_MORE_ITEMS = 259, ERROR_MR_MID_NOT_FOUND = 317,
       ERROR_DEVICE_NOT_CONNECTED = 1167 };

#pragma pack(push, 1)
typedef struct {           /* Win32 DCB, 28 bytes */
    uint32_t DCBlength, BaudRate, Bits1;
    uint16_t wReserved, XonLim, XoffLim;
    uint8_t ByteSize, Parity, StopBits, XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
    uint16_t wReserved2;
} DCB;
typedef struct {           /* Win32 COMMTIMEOUTS, 20 bytes */
    uint32_t ReadIntervalTimeout, ReadTotalTimeoutMultiplier, ReadTotalTimeoutConstant,
             WriteTotalTimeoutMultiplier, WriteTotalTimeoutConstant;
} COMMTIMEOUTS;
#pragma pack(pop)

/* ---- last error ---- */
static __thread uint32_t last_error;

API void SetLastError(uint32_t code) { last_error = code; errno = (int)code; }
API uint32_t GetLastError(void) { return last_error; }

/* ---- handle table ---- */
#define NHANDLES 64
#define HANDLE_BASE 0x100      /* handle = HANDLE_BASE + 4 * slot, like Windows' multiples of 4 */
static struct port { int used, fd, com; DCB dcb; COMMTIMEOUTS to; } ports[NHANDLES];
static int next_slot;
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static struct port *get_port(int h)
{
    int i = (h - HANDLE_BASE) / 4;
    if (h < HANDLE_BASE || (h - HANDLE_BASE) % 4 || i >= NHANDLES || !ports[i].used) {
        SetLastError(ERROR_INVALID_HANDLE);
        return NULL;
    }
    return &ports[i];
}

static int env_int(const char *name, int dflt)
{
    const char *v = getenv(name);
    return (v && *v) ? atoi(v) : dflt;
}

/* "COM7", "\\.\COM7", "com7" -> 7; anything else -> -1 */
static int com_number(const char *name)
{
    char *end;
    long n;
    if (!strncmp(name, "\\\\.\\", 4)) name += 4;
    if (strncasecmp(name, "COM", 3) || !isdigit((unsigned char)name[3])) return -1;
    n = strtol(name + 3, &end, 10);
    if (*end == ':') end++;
    return (*end || n < 1 || n > 255) ? -1 : (int)n;
}

API int CreateFile(const char *name, uint32_t access, uint32_t share, void *sa,
                   uint32_t disposition, uint32_t flags, int template_file)
{
    const char *unit_port = getenv("VALVINOR_UNIT_PORT");
    int com, fd, one = 1, i, slot = -1;
    struct sockaddr_in a;
    (void)access; (void)share; (void)sa; (void)flags; (void)template_file;

    if (!name) { SetLastError(ERROR_INVALID_PARAMETER); return -1; }
    com = com_number(name);
    if (com < 0) { SetLastError(strchr(name, '\\') || strchr(name, '/') ? ERROR_PATH_NOT_FOUND : ERROR_FILE_NOT_FOUND); return -1; }
    if (!unit_port || !*unit_port || com != env_int("VALVINOR_UNIT_COM", 7)) {
        SetLastError(ERROR_FILE_NOT_FOUND);
        return -1;
    }
    if (disposition != 3 /* OPEN_EXISTING */) { SetLastError(ERROR_INVALID_PARAMETER); return -1; }

    pthread_mutex_lock(&lock);
    for (i = 0; i < NHANDLES; i++) {
        if (ports[i].used && ports[i].com == com) {   /* a COM port is always exclusive */
            pthread_mutex_unlock(&lock);
            SetLastError(ERROR_ACCESS_DENIED);
            return -1;
        }
    }
    for (i = 0; i < NHANDLES && slot < 0; i++)      /* round robin: a closed number is not reused at once */
        if (!ports[(next_slot + i) % NHANDLES].used) slot = (next_slot + i) % NHANDLES;
    if (slot < 0) { pthread_mutex_unlock(&lock); SetLastError(ERROR_TOO_MANY_OPEN_FILES); return -1; }
    ports[slot].used = 1;            /* reserved while connecting */
    ports[slot].fd = -1;
    ports[slot].com = com;
    next_slot = (slot + 1) % NHANDLES;
    pthread_mutex_unlock(&lock);

    memset(&a, 0, sizeof a);
    a.sin_family = AF_INET;
    a.sin_port = htons((uint16_t)atoi(unit_port));
    a.sin_addr.s_addr = htonl(INADDR_LOOPBACK);
    fd = socket(AF_INET, SOCK_STREAM | SOCK_CLOEXEC, 0);
    if (fd < 0 || connect(fd, (struct sockaddr *)&a, sizeof a) < 0) {
        if (fd >= 0) close(fd);
        pthread_mutex_lock(&lock);
        ports[slot].used = 0;
        pthread_mutex_unlock(&lock);
        SetLastError(ERROR_FILE_NOT_FOUND);       /* the device is listed but cannot be reached */
        return -1;
    }
    setsockopt(fd, IPPROTO_TCP, TCP_NODELAY, &one, sizeof one);

    ports[slot].fd = fd;
    memset(&ports[slot].dcb, 0, sizeof(DCB));
    ports[slot].dcb.DCBlength = sizeof(DCB);
    ports[slot].dcb.BaudRate = 9600;
    ports[slot].dcb.Bits1 = 1;                      /* fBinary */
    ports[slot].dcb.XonLim = 2048;
    ports[slot].dcb.XoffLim = 512;
    ports[slot].dcb.ByteSize = 8;
    ports[slot].dcb.XonChar = 0x11;
    ports[slot].dcb.XoffChar = 0x13;
    memset(&ports[slot].to, 0, sizeof(COMMTIMEOUTS));
    SetLastError(ERROR_SUCCESS);
    return HANDLE_BASE + 4 * slot;
}

API int CloseHandle(int h)
{
    struct port *p;
    pthread_mutex_lock(&lock);
    p = get_port(h);
    if (p) { close(p->fd); p->used = 0; p->fd = -1; }
    pthread_mutex_unlock(&lock);
    if (!p) SetLastError(ERROR_INVALID_HANDLE);
    return p != NULL;
}

static int64_t now_ms(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (int64_t)t.tv_sec * 1000 + t.tv_nsec / 1000000;
}

/* Windows serial read rules: wait until n bytes, the total timeout (multiplier * n + constant),
 * or a gap longer than ReadIntervalTimeout after the first byte; MAXDWORD/0/0 returns at once. */
API int ReadFile(int h, uint8_t *buf, uint32_t n, uint32_t *nread, void *overlapped)
{
    struct port *p = get_port(h);
    COMMTIMEOUTS to;
    int64_t total, deadline, last = 0;
    uint32_t got = 0;
    int eof = 0;
    (void)overlapped;

    if (nread) *nread = 0;
    if (!p) return 0;
    if (!buf && n) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    to = p->to;
    total = (int64_t)to.ReadTotalTimeoutMultiplier * n + to.ReadTotalTimeoutConstant;
    deadline = now_ms() + total;
    while (got < n) {
        struct pollfd pf = { p->fd, POLLIN, 0 };
        int wait = -1;
        ssize_t r;
        if (to.ReadIntervalTimeout == 0xFFFFFFFFu && total == 0)
            wait = 0;                                         /* return what is there */
        else {
            if (total > 0) wait = (int)(deadline - now_ms() > 0 ? deadline - now_ms() : 0);
            if (to.ReadIntervalTimeout && to.ReadIntervalTimeout != 0xFFFFFFFFu && got > 0) {
                int gap = (int)(last + to.ReadIntervalTimeout - now_ms());
                if (gap < 0) gap = 0;
                if (wait < 0 || gap < wait) wait = gap;
            }
        }
        if (poll(&pf, 1, wait) <= 0) break;                   /* timeout */
        r = recv(p->fd, buf + got, n - got, 0);
        if (r <= 0) { eof = 1; break; }
        got += (uint32_t)r;
        last = now_ms();
    }
    if (nread) *nread = got;
    if (eof && got == 0) { SetLastError(ERROR_DEVICE_NOT_CONNECTED); return 0; }
    return 1;
}

API int WriteFile(int h, const uint8_t *buf, uint32_t n, uint32_t *nwritten, void *overlapped)
{
    struct port *p = get_port(h);
    uint32_t done = 0;
    (void)overlapped;
    if (nwritten) *nwritten = 0;
    if (!p) return 0;
    if (!buf && n) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    while (done < n) {
        ssize_t r = send(p->fd, buf + done, n - done, MSG_NOSIGNAL);
        if (r < 0 && errno == EINTR) continue;
        if (r <= 0) { if (nwritten) *nwritten = done; SetLastError(ERROR_DEVICE_NOT_CONNECTED); return 0; }
        done += (uint32_t)r;
    }
    if (nwritten) *nwritten = done;
    return 1;
}

/* The program declares both pointer arguments ByVal As Integer: they are never dereferenced. */
API int ClearCommError(int h, int errors, int comstat)
{
    (void)errors; (void)comstat;
    return get_port(h) != NULL;
}

API int PurgeComm(int h, uint32_t flags)
{
    struct port *p = get_port(h);
    uint8_t junk[4096];
    if (!p) return 0;
    if (flags & 0x8) /* PURGE_RXCLEAR: drop what has arrived, without waiting */
        while (recv(p->fd, junk, sizeof junk, MSG_DONTWAIT) > 0) ;
    return 1;                   /* PURGE_TXCLEAR: writes are already on their way */
}

API int FlushFileBuffers(int h) { return get_port(h) != NULL; }

API int GetCommState(int h, DCB *d)
{
    struct port *p = get_port(h);
    if (!p) return 0;
    if (!d) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    *d = p->dcb;
    return 1;
}

API int SetCommState(int h, const DCB *d)
{
    struct port *p = get_port(h);
    if (!p) return 0;
    if (!d || d->ByteSize < 5 || d->ByteSize > 8 || d->Parity > 4 || d->StopBits > 2 || d->BaudRate == 0) {
        SetLastError(ERROR_INVALID_PARAMETER);
        return 0;
    }
    p->dcb = *d;
    p->dcb.DCBlength = sizeof(DCB);
    return 1;
}

API int GetCommTimeouts(int h, COMMTIMEOUTS *t)
{
    struct port *p = get_port(h);
    if (!p) return 0;
    if (!t) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    *t = p->to;
    return 1;
}

API int SetCommTimeouts(int h, const COMMTIMEOUTS *t)
{
    struct port *p = get_port(h);
    if (!p) return 0;
    if (!t) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    p->to = *t;
    return 1;
}

static void set_bits(DCB *d, int shift, int width, uint32_t v)
{
    uint32_t mask = ((1u << width) - 1) << shift;
    d->Bits1 = (d->Bits1 & ~mask) | ((v << shift) & mask);
}

/* Key form only ("baud=115200 parity=N data=8 stop=1 xon=off odsr=off octs=off dtr=on rts=on
 * idsr=off to=off"); only the members named are changed, fBinary is always set. */
API int BuildCommDCB(const char *def, DCB *d)
{
    char key[16], val[16];
    const char *s = def;
    DCB n;
    int k;
    if (!def || !d) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    n = *d;
    n.Bits1 |= 1;
    while (sscanf(s, " %15[^= ] = %15s%n", key, val, &k) == 2) {
        int on = !strcasecmp(val, "on"), off = !strcasecmp(val, "off");
        s += k;
        if (!strcasecmp(key, "baud")) n.BaudRate = (uint32_t)atol(val);
        else if (!strcasecmp(key, "parity")) {
            const char *pc = strchr("noems", tolower((unsigned char)val[0]));
            if (!pc || val[1]) goto bad;
            n.Parity = (uint8_t)(pc - "noems");
            set_bits(&n, 1, 1, n.Parity != 0);
        } else if (!strcasecmp(key, "data")) {
            k = atoi(val);
            if (k < 5 || k > 8) goto bad;
            n.ByteSize = (uint8_t)k;
        } else if (!strcasecmp(key, "stop")) {
            if (!strcmp(val, "1")) n.StopBits = 0;
            else if (!strcmp(val, "1.5")) n.StopBits = 1;
            else if (!strcmp(val, "2")) n.StopBits = 2;
            else goto bad;
        } else if (!on && !off && strcasecmp(key, "dtr") && strcasecmp(key, "rts")) goto bad;
        else if (!strcasecmp(key, "to")) ;                        /* infinite timeout flag: kept nowhere */
        else if (!strcasecmp(key, "xon")) { set_bits(&n, 8, 1, on); set_bits(&n, 9, 1, on); }
        else if (!strcasecmp(key, "odsr")) set_bits(&n, 3, 1, on);
        else if (!strcasecmp(key, "octs")) set_bits(&n, 2, 1, on);
        else if (!strcasecmp(key, "idsr")) set_bits(&n, 6, 1, on);
        else if (!strcasecmp(key, "dtr") || !strcasecmp(key, "rts")) {
            int shift = !strcasecmp(key, "dtr") ? 4 : 12, v;
            if (on) v = 1; else if (off) v = 0; else if (!strcasecmp(val, "hs")) v = 2;
            else if (shift == 12 && !strcasecmp(val, "tg")) v = 3; else goto bad;
            set_bits(&n, shift, 2, (uint32_t)v);
        } else goto bad;
    }
    while (isspace((unsigned char)*s)) s++;
    if (*s) goto bad;
    *d = n;
    return 1;
bad:
    SetLastError(ERROR_INVALID_PARAMETER);
    return 0;
}

static const struct { uint32_t id; const char *text; } messages[] = {
    { ERROR_SUCCESS, "The operation completed successfully." },
    { ERROR_FILE_NOT_FOUND, "The system cannot find the file specified." },
    { ERROR_PATH_NOT_FOUND, "The system cannot find the path specified." },
    { ERROR_TOO_MANY_OPEN_FILES, "The system cannot open the file." },
    { ERROR_ACCESS_DENIED, "Access is denied." },
    { ERROR_INVALID_HANDLE, "The handle is invalid." },
    { ERROR_NOT_ENOUGH_MEMORY, "Not enough memory resources are available to process this command." },
    { ERROR_INVALID_DATA, "The data is invalid." },
    { ERROR_INVALID_PARAMETER, "The parameter is incorrect." },
    { ERROR_INSUFFICIENT_BUFFER, "The data area passed to a system call is too small." },
    { ERROR_NO_MORE_ITEMS, "No more data is available." },
    { ERROR_DEVICE_NOT_CONNECTED, "The device is not connected." },
};

/* FORMAT_MESSAGE_FROM_SYSTEM (0x1000) into the caller's buffer; returns characters written
 * without the terminating NUL, the text ending in CR LF as on Windows. */
API int FormatMessage(uint32_t flags, void *source, uint32_t id, uint32_t lang, char *buf,
                      uint32_t size, void *args)
{
    size_t i, len;
    (void)source; (void)lang; (void)args;
    if (!(flags & 0x1000) || (flags & 0x100 /* ALLOCATE_BUFFER */) || !buf) {
        SetLastError(ERROR_INVALID_PARAMETER);
        return 0;
    }
    for (i = 0; i < sizeof messages / sizeof messages[0]; i++) {
        if (messages[i].id != id) continue;
        len = strlen(messages[i].text) + 2;
        if (len + 1 > size) { SetLastError(ERROR_INSUFFICIENT_BUFFER); return 0; }
        memcpy(buf, messages[i].text, len - 2);
        memcpy(buf + len - 2, "\r\n", 3);
        return (int)len;
    }
    SetLastError(ERROR_MR_MID_NOT_FOUND);
    return 0;
}
