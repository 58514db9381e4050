/*
 * Stand-in for setupapi.dll (Windows device list and driver-package API) on Linux, built as
 * libsetupapi.so. Mono loads it for the program's `Declare`/DllImport of "setupapi.dll".
 * Only the members valvinor calls: SetupDiClassGuidsFromName, SetupDiGetClassDevs,
 * SetupDiEnumDeviceInfo, SetupDiGetDeviceRegistryProperty (SPDRP_HARDWAREID, SPDRP_FRIENDLYNAME),
 * SetupDiDestroyDeviceInfoList and SetupCopyOEMInf. Errors go through kernel32's SetLastError.
 *
 * The "Ports" class holds one present device while VALVINOR_UNIT_PORT is set (read when
 * SetupDiGetClassDevs takes its snapshot), none otherwise:
 *   hardware ids  VALVINOR_UNIT_HWID, ';' separating the ids of the multi-string
 *                 (default "USB\VID_1E6C&PID_0011&REV_0100;USB\VID_1E6C&PID_0011")
 *   friendly name "USB Serial Port (COMn)", n = VALVINOR_UNIT_COM (default 7)
 * SetupCopyOEMInf copies the .inf (Windows '\' separators accepted) to oemN.inf in
 * VALVINOR_DRIVER_DIR, default $HOME/.valvinor/drivers; an identical copy already there is reused.
 */
#include <errno.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

#define API __attribute__((visibility("default")))

void SetLastError(uint32_t code);              /* libkernel32.so */

enum { ERROR_FILE_NOT_FOUND = 2, ERROR_PATH_NOT_FOUND = 3, ERROR_ACCESS_DENIED = 5,
       ERROR_INVALID_HANDLE = 6, ERROR_NOT_ENOUGH_MEMORY = 8, ERROR_INVALID_DATA = 13,
       ERROR_INVALID_PARAMETER = 87, ERROR_INSUFFICIENT_BUFFER = 122, ERROR_NO_MORE_ITEMS = 259,
       ERROR_INVALID_USER_BUFFER = 1784 };

typedef struct { uint32_t d1; uint16_t d2, d3; uint8_t d4[8]; } GUID;
typedef struct {               /* SP_DEVINFO_DATA as the program declares it: 28 bytes */
    uint32_t cbSize; GUID ClassGuid; uint32_t DevInst; uint32_t Reserved;
} SP_DEVINFO_DATA;

/* {4D36E978-E325-11CE-BFC1-08002BE10318}, the Ports (COM & LPT) setup class */
static const GUID ports_guid = { 0x4D36E978, 0xE325, 0x11CE, { 0xBF, 0xC1, 0x08, 0x00, 0x2B, 0xE1, 0x03, 0x18 } };

#define NSETS 64
#define SET_BASE 0x5E700010   /* set handle = SET_BASE + 8 * slot */
static struct devset { int used, count; char hwid[512]; int hwid_len; char friendly[64]; } sets[NSETS];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static struct devset *get_set(intptr_t h)
{
    intptr_t i = (h - SET_BASE) / 8;
    if (h < SET_BASE || (h - SET_BASE) % 8 || i >= NSETS || !sets[i].used) return NULL;
    return &sets[i];
}

API int SetupDiClassGuidsFromName(const char *name, GUID *guids, uint32_t size, uint32_t *required)
{
    uint32_t n = (name && !strcasecmp(name, "Ports")) ? 1 : 0;
    if (!name) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    if (required) *required = n;
    if (n > size) { SetLastError(ERROR_INSUFFICIENT_BUFFER); return 0; }
    if (n) {
        if (!guids) { SetLastError(ERROR_INVALID_USER_BUFFER); return 0; }
        guids[0] = ports_guid;
    }
    return 1;
}

API intptr_t SetupDiGetClassDevs(const GUID *guid, const void *enumerator, int hwnd, uint32_t flags)
{
    const char *port = getenv("VALVINOR_UNIT_PORT"), *hwid = getenv("VALVINOR_UNIT_HWID"), *com;
    struct devset *s = NULL;
    int i;
    (void)enumerator; (void)hwnd;
    if (!guid && !(flags & 0x4 /* DIGCF_ALLCLASSES */)) { SetLastError(ERROR_INVALID_PARAMETER); return -1; }
    pthread_mutex_lock(&lock);
    for (i = 0; i < NSETS && !s; i++)
        if (!sets[i].used) s = &sets[i];
    if (s) s->used = 1;
    pthread_mutex_unlock(&lock);
    if (!s) { SetLastError(ERROR_NOT_ENOUGH_MEMORY); return -1; }

    s->count = port && *port && (!guid || !memcmp(guid, &ports_guid, sizeof(GUID)));
    if (!hwid || !*hwid) hwid = "USB\\VID_1E6C&PID_0011&REV_0100;USB\\VID_1E6C&PID_0011";
    snprintf(s->hwid, sizeof s->hwid - 1, "%s", hwid);
    s->hwid_len = (int)strlen(s->hwid) + 2;           /* multi-string: every id NUL-ended, then NUL */
    s->hwid[s->hwid_len - 1] = 0;
    for (i = 0; i < s->hwid_len; i++)
        if (s->hwid[i] == ';') s->hwid[i] = 0;
    com = getenv("VALVINOR_UNIT_COM");
    snprintf(s->friendly, sizeof s->friendly, "USB Serial Port (COM%d)", com && *com ? atoi(com) : 7);
    return SET_BASE + 8 * (s - sets);
}

API int SetupDiDestroyDeviceInfoList(intptr_t h)
{
    struct devset *s;
    pthread_mutex_lock(&lock);
    s = get_set(h);
    if (s) s->used = 0;
    pthread_mutex_unlock(&lock);
    if (!s) SetLastError(ERROR_INVALID_HANDLE);
    return s != NULL;
}

API int SetupDiEnumDeviceInfo(intptr_t h, uint32_t index, SP_DEVINFO_DATA *data)
{
    struct devset *s = get_set(h);
    if (!s) { SetLastError(ERROR_INVALID_HANDLE); return 0; }
    if (!data || data->cbSize < sizeof(SP_DEVINFO_DATA)) { SetLastError(ERROR_INVALID_USER_BUFFER); return 0; }
    if (index >= (uint32_t)s->count) { SetLastError(ERROR_NO_MORE_ITEMS); return 0; }
    data->ClassGuid = ports_guid;
    data->DevInst = index + 1;
    data->Reserved = 0;
    return 1;
}

/* ANSI version: REG_MULTI_SZ (7) for SPDRP_HARDWAREID, REG_SZ (1) for SPDRP_FRIENDLYNAME.
 * A too small buffer (the size query passes none) gives FALSE, ERROR_INSUFFICIENT_BUFFER and
 * the size needed. */
API int SetupDiGetDeviceRegistryProperty(intptr_t h, SP_DEVINFO_DATA *data, uint32_t prop,
                                         uint32_t *type, uint8_t *buf, uint32_t size, uint32_t *required)
{
    struct devset *s = get_set(h);
    const char *value;
    uint32_t len;
    if (!s) { SetLastError(ERROR_INVALID_HANDLE); return 0; }
    if (!data || data->cbSize < sizeof(SP_DEVINFO_DATA) || data->DevInst < 1 || data->DevInst > (uint32_t)s->count) {
        SetLastError(ERROR_INVALID_PARAMETER);
        return 0;
    }
    if (prop == 1) { value = s->hwid; len = (uint32_t)s->hwid_len; }
    else if (prop == 12) { value = s->friendly; len = (uint32_t)strlen(s->friendly) + 1; }
    else { SetLastError(ERROR_INVALID_DATA); return 0; }   /* property not set for this device */
    if (type) *type = prop == 1 ? 7 : 1;
    if (required) *required = len;
    if (!buf || size < len) { SetLastError(ERROR_INSUFFICIENT_BUFFER); return 0; }
    memcpy(buf, value, len);
    return 1;
}

static int same_file(const char *a, const char *b)
{
    FILE *fa = fopen(a, "rb"), *fb = fopen(b, "rb");
    int ca = 0, cb = 0, same = fa && fb;
    while (same && ((ca = getc(fa)), (cb = getc(fb)), ca == cb) && ca != EOF) ;
    if (same) same = ca == cb;
    if (fa) fclose(fa);
    if (fb) fclose(fb);
    return same;
}

static int mkdirs(char *path)
{
    char *p;
    for (p = path + 1; *p; p++)
        if (*p == '/') { *p = 0; if (mkdir(path, 0755) && errno != EEXIST) return -1; *p = '/'; }
    return mkdir(path, 0755) && errno != EEXIST ? -1 : 0;
}

API int SetupCopyOEMInf(const char *src, const char *media, uint32_t media_type, uint32_t style,
                        char *dest, uint32_t dest_size, uint32_t *required, char *component)
{
    char from[4096], dir[4096], to[4200], buf[8192];
    const char *env = getenv("VALVINOR_DRIVER_DIR"), *home = getenv("HOME");
    FILE *in, *out;
    size_t n, i;
    int k;
    (void)media; (void)media_type; (void)component;   /* declared As String by the program: left alone */
    if (!src || !*src || strlen(src) >= sizeof from) { SetLastError(ERROR_INVALID_PARAMETER); return 0; }
    for (i = 0; (from[i] = src[i] == '\\' ? '/' : src[i]); i++) ;
    if (!(in = fopen(from, "rb"))) { SetLastError(errno == ENOENT ? ERROR_FILE_NOT_FOUND : ERROR_ACCESS_DENIED); return 0; }
    if (env && *env) snprintf(dir, sizeof dir, "%s", env);
    else snprintf(dir, sizeof dir, "%s/.valvinor/drivers", home && *home ? home : "/tmp");
    if (mkdirs(dir)) { fclose(in); SetLastError(ERROR_PATH_NOT_FOUND); return 0; }
    for (k = 0; k < 10000; k++) {                   /* an identical package already there is kept */
        struct stat st;
        snprintf(to, sizeof to, "%s/oem%d.inf", dir, k);
        if (stat(to, &st)) break;
        if (same_file(from, to)) {
            fclose(in);
            if (style & 0x8 /* SP_COPY_NOOVERWRITE */) { SetLastError(0xE000020A /* ERROR_FILE_EXISTS */); return 0; }
            goto done;
        }
    }
    if (!(out = fopen(to, "wb"))) { fclose(in); SetLastError(ERROR_ACCESS_DENIED); return 0; }
    while ((n = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, n, out);
    fclose(in);
    if (fclose(out)) { SetLastError(ERROR_ACCESS_DENIED); return 0; }
done:
    n = strlen(to) + 1;
    if (required) *required = (uint32_t)n;
    if (dest && dest_size > 0) {
        if (n > dest_size) { SetLastError(ERROR_INSUFFICIENT_BUFFER); return 0; }
        memcpy(dest, to, n);
    }
    SetLastError(0);
    return 1;
}
