/*
 * LorsaRia7.c - a STAND-IN for the camera library LorsaRia7.dll, which can't be had here.
 *
 * It is not the camera driver: it simulates the attached cameras, so that FenteNia runs on
 * Linux/Mono, where DllImport("LorsaRia7.dll") loads libLorsaRia7.so beside the .exe or on
 * LD_LIBRARY_PATH. Every entry point that src/LorsaRia7.vb declares is here, with the layouts
 * it gives; each answer is computed from the simulated camera's state. Settings (environment):
 *   LORSARIA7_CAMERAS  attached cameras, comma-separated TYPE:SERIAL:OWNER, TYPE 350D or 5D
 *                      (unset: one 350D, serial 1000001, owner "Owner"; empty: none)
 *   LORSARIA7_CARD_KB  card size in KB (default 1048576; 0 = no card)
 *   LORSARIA7_BATTERY  shots the battery has left (default 300)
 *   LORSARIA7_AF_FAIL  1 = every shot fails to focus
 *   LORSARIA7_BUSY_MS  the camera is busy for this many ms after connecting (unset: not busy)
 */
#include <errno.h>
#include <fcntl.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define EXPORT __attribute__((visibility("default")))

enum { OK = 0, ERR = -1, BUSY = -2, INVALID_HANDLE = -4, INVALID_PARM = -5, OUT_OF_MEMORY = -6,
       NOT_FOUND = -7, INVALID_PATH = -9, DENIED = -11, NOT_CONNECTED = -12 };
/* eEventID; the CR2 event of a pair is the JPG one + 1 */
enum { EV_BATTERY = 1, EV_SETTINGS = 2, EV_JPG_READY = 4, EV_DOWNLOADING = 6, EV_JPG_SAVED = 7,
       EV_JPG_SAVE_FAILED = 9, EV_AF_FAILED = 13, EV_DISCONNECTED = 14, EV_JPG_DISCARDED = 15 };
/* eImgSetting */
enum { S_MODE, S_SHUTTER, S_APERTURE, S_ISO, S_EXPCOMP, S_METERING, S_AF, S_WB, S_QUALITY,
       S_FLASHCOMP, S_POWEROFF, S_DRIVE, S_AEB, S_COLORTEMP, NSET };
enum { MODE_BULB = 0x107, SHUTTER_BULB = 4, WB_K = 9, DRIVE_SELF_TIMER = 0x100, QUALITY_RAW = 0x20420,
       CF_FIRST = 0xAB0000, CF_COUNT = 20, CF_MIRROR_LOCKUP = 0xB, MAX_CONN = 64, MAX_CAMS = 16 };

typedef struct { uint32_t v; const char *t; uint32_t kb; } entry; /* kb: image size (quality) */
#define T(x) { x, sizeof x / sizeof *x }

static const entry modes[] = { {0, "Auto"}, {0x101, "P"}, {0x102, "Tv"}, {0x103, "Av"}, {0x104, "M"},
    {0x105, "A-DEP"}, {MODE_BULB, "BULB"}, {0x800, "Portrait"}, {0x200, "Landscape"}, {0xA00, "Close-up"},
    {0x900, "Sports"}, {0x500, "Night portrait"}, {0xF00, "No flash"} };
/* BULB first, listed only with the option BULB_IN_LIST */
static const entry shutters[] = { {SHUTTER_BULB, "BULB"}, {0x10, "30s"}, {0x13, "25s"}, {0x15, "20s"},
    {0x18, "15s"}, {0x1B, "13s"}, {0x1D, "10s"}, {0x20, "8s"}, {0x23, "6s"}, {0x25, "5s"}, {0x28, "4s"},
    {0x2B, "3.2s"}, {0x2D, "2.5s"}, {0x30, "2s"}, {0x33, "1.6s"}, {0x35, "1.3s"}, {0x38, "1s"},
    {0x3B, "0.8s"}, {0x3D, "0.6s"}, {0x40, "0.5s"}, {0x43, "0.4s"}, {0x45, "0.3s"}, {0x48, "1/4"},
    {0x4B, "1/5"}, {0x4D, "1/6"}, {0x50, "1/8"}, {0x53, "1/10"}, {0x55, "1/13"}, {0x58, "1/15"},
    {0x5B, "1/20"}, {0x5D, "1/25"}, {0x60, "1/30"}, {0x63, "1/40"}, {0x65, "1/50"}, {0x68, "1/60"},
    {0x6B, "1/80"}, {0x6D, "1/100"}, {0x70, "1/125"}, {0x73, "1/160"}, {0x75, "1/200"}, {0x78, "1/250"},
    {0x7B, "1/320"}, {0x7D, "1/400"}, {0x80, "1/500"}, {0x83, "1/640"}, {0x85, "1/800"},
    {0x88, "1/1000"}, {0x8B, "1/1250"}, {0x8D, "1/1600"}, {0x90, "1/2000"}, {0x93, "1/2500"},
    {0x95, "1/3200"}, {0x98, "1/4000"} };
/* the stand-in's own encodings from here on, up to the enums' values */
static const entry apertures[] = { {0x10, "1.4"}, {0x13, "1.6"}, {0x15, "1.8"}, {0x18, "2.0"},
    {0x1B, "2.2"}, {0x1D, "2.5"}, {0x20, "2.8"}, {0x23, "3.2"}, {0x25, "3.5"}, {0x28, "4.0"},
    {0x2B, "4.5"}, {0x2D, "5.0"}, {0x30, "5.6"}, {0x33, "6.3"}, {0x35, "7.1"}, {0x38, "8.0"},
    {0x3B, "9.0"}, {0x3D, "10"}, {0x40, "11"}, {0x43, "13"}, {0x45, "14"}, {0x48, "16"}, {0x4B, "18"},
    {0x4D, "20"}, {0x50, "22"} };
static const entry isos[] = { {100, "100"}, {200, "200"}, {400, "400"}, {800, "800"}, {1600, "1600"} };
static const entry compensations[] = { {0, "-2"}, {1, "-1.7"}, {2, "-1.3"}, {3, "-1"}, {4, "-0.7"},
    {5, "-0.3"}, {6, "0"}, {7, "+0.3"}, {8, "+0.7"}, {9, "+1"}, {10, "+1.3"}, {11, "+1.7"}, {12, "+2"} };
static const entry meterings[] = { {1, "Spot"}, {3, "Evaluative"}, {4, "Partial"}, {5, "Center-weighted"} };
static const entry focuses[] = { {0, "One-shot"}, {1, "AI Servo"}, {2, "AI Focus"} };
static const entry balances[] = { {0, "Auto"}, {1, "Daylight"}, {2, "Cloudy"}, {3, "Tungsten"},
    {4, "Fluorescent"}, {5, "Flash"}, {6, "Custom"}, {8, "Shade"}, {WB_K, "K"} };
static const entry qualities[] = { {0x10320, "L Fine", 3600}, {0x10220, "L Normal", 1800},
    {0x1010320, "M Fine", 2200}, {0x1010220, "M Normal", 1100}, {0x2010320, "S Fine", 1200},
    {0x2010220, "S Normal", 600}, {0x123420, "RAW+L Fine", 11600}, {0x122420, "RAW+L Normal", 9800},
    {0x10123420, "RAW+M Fine", 10200}, {0x10122420, "RAW+M Normal", 9100}, {0x20123420, "RAW+S Fine", 9200},
    {0x20122420, "RAW+S Normal", 8600}, {QUALITY_RAW, "RAW", 8000} };
static const entry power_offs[] = { {0, "Off"}, {1, "1 min"}, {2, "2 min"}, {4, "4 min"}, {8, "8 min"},
    {15, "15 min"}, {30, "30 min"} };
static const entry drives[] = { {0, "Single"}, {1, "Continuous"}, {DRIVE_SELF_TIMER, "Self-timer"} };
static const entry brackets[] = { {0, "Off"}, {1, "1/3"}, {2, "2/3"}, {3, "1"}, {4, "1 1/3"}, {5, "1 2/3"},
    {6, "2"} };
static const struct { const entry *e; int n; } tables[NSET] = { T(modes), T(shutters), T(apertures),
    T(isos), T(compensations), T(meterings), T(focuses), T(balances), T(qualities), T(compensations),
    T(power_offs), T(drives), T(brackets), {NULL, 0} /* colour temperature: 2800 to 10000 K */ };
static const uint32_t defaults[NSET] = { 0x101, 0x70, 0x30, 400, 6, 3, 0, 0, 0x10320, 6, 1, 0, 0, 5200 };

#pragma pack(push, 1)
typedef struct { uint32_t idx, status, serial; char name[32]; uint8_t vh, vm, vl, type; } camera_data;
#pragma pack(pop)
_Static_assert(sizeof(camera_data) == 48, "sCameraData is 48 bytes");

typedef struct { uint32_t id, size; void *ptr; } event;
typedef int (*notification_cb)(void *handle, event *ev);

typedef struct { uint8_t type; uint32_t serial; char owner[32]; } camera;

typedef struct {
    camera cam; uint32_t idx; char name[32]; uint8_t fw[4];
    uint32_t val[NSET], options, counter, card_total, card_free;
    int cf[CF_COUNT], download, target, digits, battery, connected, busy, closing;
    char prefix[1024];
    notification_cb cb;
} connection;

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static connection *conns[MAX_CONN];
static long mem_used;

/* allocations are counted for ABCDebugMemoryUsed */
static void *xalloc(size_t n) {
    size_t *p = calloc(1, n + 16);
    if (!p) return NULL;
    p[0] = n;
    __atomic_add_fetch(&mem_used, (long)n, __ATOMIC_SEQ_CST);
    return (char *)p + 16;
}
static void xfree(void *q) {
    if (!q) return;
    size_t *p = (size_t *)((char *)q - 16);
    __atomic_sub_fetch(&mem_used, (long)p[0], __ATOMIC_SEQ_CST);
    free(p);
}

static int read_cameras(camera *out) {
    const char *env = getenv("LORSARIA7_CAMERAS");
    char buf[1024], *save = NULL, *item;
    int n = 0;
    if (!env) {
        out[0] = (camera){ 1, 1000001, "Owner" };
        return 1;
    }
    snprintf(buf, sizeof buf, "%s", env);
    for (item = strtok_r(buf, ",", &save); item && n < MAX_CAMS; item = strtok_r(NULL, ",", &save)) {
        char *serial = strchr(item, ':'), *owner;
        if (!serial) continue;
        *serial++ = 0;
        owner = strchr(serial, ':');
        if (owner) *owner++ = 0;
        if (!strcmp(item, "350D")) out[n].type = 1;
        else if (!strcmp(item, "5D")) out[n].type = 2;
        else continue;
        out[n].serial = (uint32_t)strtoul(serial, NULL, 10);
        snprintf(out[n].owner, sizeof out[n].owner, "%s", owner ? owner : "");
        n++;
    }
    return n;
}

static const char *camera_name(uint8_t type) { return type == 1 ? "EOS 350D DIGITAL" : "EOS 5D"; }
static const uint8_t *camera_fw(uint8_t type) {
    static const uint8_t fw350[4] = { 1, 0, 5, 0 }, fw5[4] = { 1, 1, 1, 0 };
    return type == 1 ? fw350 : fw5;
}
static long env_number(const char *name, long fallback) {
    const char *v = getenv(name);
    return v && *v ? strtol(v, NULL, 10) : fallback;
}

/* ABC_BATTERY_NORMAL 6 from 10 shots left, WEAK 4 from 3, LOW 3 from 1, LB 2 when empty */
static int battery_level(int shots) { return shots >= 10 ? 6 : shots >= 3 ? 4 : shots >= 1 ? 3 : 2; }

static int list_of(const connection *c, int idx, uint32_t *out) {
    int n = 0, i;
    if (idx == S_COLORTEMP) {
        for (i = 2800; i <= 10000; i += 100) out[n++] = (uint32_t)i;
        return n;
    }
    for (i = 0; i < tables[idx].n; i++)
        if (idx != S_SHUTTER || tables[idx].e[i].v != SHUTTER_BULB || (c->options & 1))
            out[n++] = tables[idx].e[i].v;
    return n;
}

static const entry *find_entry(int idx, uint32_t v) {
    int i;
    for (i = 0; i < tables[idx].n; i++)
        if (tables[idx].e[i].v == v) return &tables[idx].e[i];
    return NULL;
}

static int creative(uint32_t mode) { return mode >= 0x101 && mode <= MODE_BULB && mode != 0x106; }

static int writable(const connection *c, int idx) {
    uint32_t mode = c->val[S_MODE];
    switch (idx) {
    case S_MODE: case S_QUALITY: case S_DRIVE: case S_POWEROFF: return 1;
    case S_SHUTTER: return mode == 0x102 || mode == 0x104;
    case S_APERTURE: return mode == 0x103 || mode == 0x104 || mode == MODE_BULB;
    case S_COLORTEMP: return creative(mode) && c->val[S_WB] == WB_K;
    default: return creative(mode); /* ISO, metering, white balance and the others */
    }
}

/* Locks and finds the connection; on failure unlocks and gives the error. */
static int enter(void *h, connection **c, int need_connected) {
    intptr_t slot = (intptr_t)h - 1;
    pthread_mutex_lock(&lock);
    *c = slot >= 0 && slot < MAX_CONN ? conns[slot] : NULL;
    if (!*c || (*c)->closing) { pthread_mutex_unlock(&lock); return INVALID_HANDLE; }
    if (need_connected && !(*c)->connected) { pthread_mutex_unlock(&lock); return NOT_CONNECTED; }
    return OK;
}
#define ENTER(h) connection *c; { int e_ = enter(h, &c, 1); if (e_) return e_; }
#define LEAVE(r) do { int r_ = (r); pthread_mutex_unlock(&lock); return r_; } while (0)

/* ---- UTF-16 (2-byte units, as .NET marshals) to and from UTF-8 ---- */
static void utf16_to_utf8(const uint16_t *s, char *out, size_t size) {
    size_t o = 0;
    for (; *s && o + 4 < size; s++) {
        uint32_t cp = *s;
        if (cp >= 0xD800 && cp < 0xDC00 && s[1] >= 0xDC00 && s[1] < 0xE000) cp = 0x10000 + ((cp - 0xD800) << 10) + (*++s - 0xDC00);
        if (cp < 0x80) out[o++] = (char)cp;
        else if (cp < 0x800) { out[o++] = (char)(0xC0 | cp >> 6); out[o++] = (char)(0x80 | (cp & 0x3F)); }
        else if (cp < 0x10000) { out[o++] = (char)(0xE0 | cp >> 12); out[o++] = (char)(0x80 | (cp >> 6 & 0x3F)); out[o++] = (char)(0x80 | (cp & 0x3F)); }
        else { out[o++] = (char)(0xF0 | cp >> 18); out[o++] = (char)(0x80 | (cp >> 12 & 0x3F)); out[o++] = (char)(0x80 | (cp >> 6 & 0x3F)); out[o++] = (char)(0x80 | (cp & 0x3F)); }
    }
    out[o] = 0;
}
static uint16_t *utf8_to_utf16(const char *s, uint32_t *bytes) {
    const unsigned char *p = (const unsigned char *)s;
    uint16_t *out = xalloc((strlen(s) + 1) * sizeof(uint16_t)), *o = out;
    if (!out) return NULL;
    while (*p) {
        uint32_t cp = *p++;
        int more = cp >= 0xF0 ? 3 : cp >= 0xE0 ? 2 : cp >= 0xC0 ? 1 : 0;
        if (more) cp &= 0x3F >> more;
        while (more-- > 0 && *p) cp = cp << 6 | (*p++ & 0x3F);
        if (cp >= 0x10000) { cp -= 0x10000; *o++ = (uint16_t)(0xD800 + (cp >> 10)); *o++ = (uint16_t)(0xDC00 + (cp & 0x3FF)); }
        else *o++ = (uint16_t)cp;
    }
    *o = 0;
    *bytes = (uint32_t)((o - out + 1) * sizeof(uint16_t));
    return out;
}

/* ---- library and camera list ---- */
EXPORT void LorsaRiaGetVersion(uint32_t *major, uint32_t *minor, uint32_t *build) {
    *major = 7; *minor = 2; *build = 15;
}
EXPORT int ABCDebugMemoryUsed(int reserved) { (void)reserved; return (int)__atomic_load_n(&mem_used, __ATOMIC_SEQ_CST); }

EXPORT int LorsaRiaBuildCameraList(camera_data **list) {
    camera cams[MAX_CAMS];
    int n = read_cameras(cams), i;
    *list = NULL;
    if (n == 0) return 0;
    if (!(*list = xalloc(n * sizeof(camera_data)))) return OUT_OF_MEMORY;
    for (i = 0; i < n; i++) {
        camera_data *d = &(*list)[i];
        const uint8_t *fw = camera_fw(cams[i].type);
        d->idx = (uint32_t)i; d->status = 0; d->serial = cams[i].serial; d->type = cams[i].type;
        snprintf(d->name, sizeof d->name, "%s", camera_name(cams[i].type));
        d->vh = fw[0]; d->vm = fw[1]; d->vl = fw[2];
    }
    return n;
}
EXPORT void LorsaRiaReleaseCameraList(camera_data *list) { xfree(list); }

/* ends the busy time after connecting; frees the connection if it was closed meanwhile */
static void *busy_worker(void *h) {
    connection *c;
    usleep((useconds_t)env_number("LORSARIA7_BUSY_MS", 0) * 1000);
    pthread_mutex_lock(&lock);
    c = conns[(intptr_t)h - 1];
    c->busy = 0;
    if (c->closing) { conns[(intptr_t)h - 1] = NULL; xfree(c); }
    pthread_mutex_unlock(&lock);
    return NULL;
}

/* ConnectMode: 0 first available, 1 by index (Param = Idx), 2 by serial number (Param = serial) */
EXPORT int LorsaRiaConnectToCamera(uint32_t mode, uint32_t filter, uint32_t param, void **handle) {
    camera cams[MAX_CAMS];
    int n = read_cameras(cams), i, found = -1, slot;
    connection *c;
    pthread_t thread;
    if (mode > 2 || !handle) return INVALID_PARM;
    for (i = 0; i < n && found < 0; i++)
        if ((filter == 0 || filter == cams[i].type) &&
            (mode == 0 || (mode == 1 && param == (uint32_t)i) || (mode == 2 && param == cams[i].serial)))
            found = i;
    if (found < 0) return NOT_FOUND;
    pthread_mutex_lock(&lock);
    for (slot = 0; slot < MAX_CONN && conns[slot]; slot++) {}
    if (slot == MAX_CONN || !(c = xalloc(sizeof *c))) LEAVE(OUT_OF_MEMORY);
    c->cam = cams[found]; c->idx = (uint32_t)found; c->connected = 1;
    snprintf(c->name, sizeof c->name, "%s", camera_name(c->cam.type));
    memcpy(c->fw, camera_fw(c->cam.type), 4);
    memcpy(c->val, defaults, sizeof defaults);
    c->download = 1; c->target = 2; c->digits = 4; c->counter = 1;
    c->card_total = c->card_free = (uint32_t)env_number("LORSARIA7_CARD_KB", 1048576);
    c->battery = (int)env_number("LORSARIA7_BATTERY", 300);
    conns[slot] = c;
    *handle = (void *)(intptr_t)(slot + 1);
    if (env_number("LORSARIA7_BUSY_MS", 0) > 0 && !pthread_create(&thread, NULL, busy_worker, *handle)) {
        c->busy = 1;
        pthread_detach(thread);
    }
    LEAVE(OK);
}

EXPORT int LorsaRiaRegisterNotificationCB(void *h, notification_cb cb) {
    connection *c;
    int e = enter(h, &c, 0);
    if (e) return e;
    c->cb = cb;
    LEAVE(OK);
}

EXPORT void LorsaRiaDisconnectFromCamera(void *h) {
    connection *c;
    if (enter(h, &c, 0)) return;
    if (c->busy) c->closing = 1; /* the shot's worker frees it */
    else { conns[(intptr_t)h - 1] = NULL; xfree(c); }
    pthread_mutex_unlock(&lock);
}

/* ---- connection information ---- */
EXPORT uint32_t LorsaRiaGetSerialNumber(void *h) {
    connection *c;
    uint32_t v;
    if (enter(h, &c, 0)) return 0;
    v = c->cam.serial;
    LEAVE((int)v);
}
EXPORT uint32_t LorsaRiaGetCameraType(void *h) {
    connection *c;
    if (enter(h, &c, 0)) return 0;
    LEAVE(c->cam.type);
}
EXPORT const char *LorsaRiaGetCameraName(void *h) {
    connection *c;
    if (enter(h, &c, 0)) return NULL;
    pthread_mutex_unlock(&lock);
    return c->name;
}
EXPORT const char *LorsaRiaGetOwnerName(void *h) {
    connection *c;
    if (enter(h, &c, 0)) return NULL;
    pthread_mutex_unlock(&lock);
    return c->cam.owner;
}
EXPORT int LorsaRiaGetFWVersion(void *h, uint8_t *version) {
    ENTER(h);
    if (!version) LEAVE(INVALID_PARM);
    memcpy(version, c->fw, 4);
    LEAVE(OK);
}

/* ---- settings ---- */
EXPORT int LorsaRiaGetImgSetting(void *h, int idx) {
    ENTER(h);
    if (idx < 0 || idx >= NSET) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    LEAVE((int)c->val[idx]);
}
EXPORT int LorsaRiaGetAllSettings(void *h, uint32_t *values, uint32_t size) {
    uint32_t i;
    ENTER(h);
    if (!values) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    for (i = 0; i < size && i < NSET; i++) values[i] = c->val[i];
    LEAVE(OK);
}
EXPORT int LorsaRiaGetWritableSettings(void *h, uint32_t *flags, uint32_t size) {
    uint32_t i;
    ENTER(h);
    if (!flags) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    for (i = 0; i < size && i < NSET; i++) flags[i] = (uint32_t)writable(c, (int)i);
    LEAVE(OK);
}
EXPORT int LorsaRiaCheckImgSettingWritable(void *h, uint32_t idx) {
    ENTER(h);
    if (idx >= NSET) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    LEAVE(writable(c, (int)idx) ? OK : DENIED);
}
/* Without a buffer: the list's length. With one: the number of values copied. */
EXPORT int LorsaRiaGetList(void *h, int idx, uint32_t *values, uint32_t size) {
    uint32_t list[128];
    int n, i;
    ENTER(h);
    if (idx < 0 || idx >= NSET) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    n = list_of(c, idx, list);
    if (!values) LEAVE(n);
    for (i = 0; i < n && (uint32_t)i < size; i++) values[i] = list[i];
    LEAVE(i);
}
EXPORT const char *LorsaRiaImgSettingValueToText(int idx, uint32_t value) {
    static __thread char text[16];
    const entry *e;
    if (idx == S_COLORTEMP) {
        if (value < 2800 || value > 10000 || value % 100) return NULL;
        snprintf(text, sizeof text, "%u", value);
        return text;
    }
    if (idx < 0 || idx >= NSET || !(e = find_entry(idx, value))) return NULL;
    return e->t;
}
/* SetType: 0 First, 1 Change (Value = steps), 2 SetToValue, 3 Last, 4 PreviousValue, 5 NextValue */
EXPORT int LorsaRiaSetImgSetting(void *h, uint32_t idx, int type, int value) {
    uint32_t list[128];
    int n, pos = -1, i;
    ENTER(h);
    if (idx >= NSET || type < 0 || type > 5) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    if (!writable(c, (int)idx)) LEAVE(DENIED);
    n = list_of(c, (int)idx, list);
    for (i = 0; i < n; i++) if (list[i] == c->val[idx]) pos = i;
    if (pos < 0) pos = 0;
    switch (type) {
    case 0: pos = 0; break;
    case 1: pos += value; break;
    case 2: /* the value itself, else the next one above it */
        for (pos = n - 1, i = n - 1; i >= 0; i--) if (list[i] >= (uint32_t)value) pos = i;
        for (i = 0; i < n; i++) if (list[i] == (uint32_t)value) pos = i;
        break;
    case 3: pos = n - 1; break;
    case 4: pos--; break;
    case 5: pos++; break;
    }
    if (pos < 0) pos = 0;
    if (pos > n - 1) pos = n - 1;
    c->val[idx] = list[pos];
    LEAVE(OK);
}
EXPORT int LorsaRiaGetCustomFunction(void *h, int id) {
    ENTER(h);
    if (id < CF_FIRST || id >= CF_FIRST + CF_COUNT) LEAVE(INVALID_PARM);
    LEAVE(c->cf[id - CF_FIRST]);
}
EXPORT int LorsaRiaSetOptions(void *h, uint32_t options) { ENTER(h); c->options = options; LEAVE(OK); }
EXPORT int LorsaRiaGetOptions(void *h, uint32_t *options) { ENTER(h); *options = c->options; LEAVE(OK); }

/* ---- card and battery ---- */
EXPORT int LorsaRiaGetBatteryStatus(void *h) { ENTER(h); LEAVE(battery_level(c->battery)); }
EXPORT int LorsaRiaGetCFStatus(void *h, uint32_t *total, uint32_t *free_kb) {
    ENTER(h);
    if (!c->card_total) LEAVE(NOT_FOUND);
    *total = c->card_total; *free_kb = c->card_free;
    LEAVE(OK);
}
EXPORT int LorsaRiaGetRemainingShots(void *h) {
    const entry *q;
    ENTER(h);
    q = find_entry(S_QUALITY, c->val[S_QUALITY]);
    LEAVE(q ? (int)(c->card_free / q->kb) : 0);
}

/* ---- saving ---- */
/* FileName: folder and prefix in one path ('\' is a separator too), UTF-16 */
EXPORT int LorsaRiaSetSaveFilenameW(void *h, const uint16_t *name, int digits) {
    char path[1024], *slash;
    struct stat st;
    ENTER(h);
    if (!name || digits < 1 || digits > 9) LEAVE(INVALID_PARM);
    utf16_to_utf8(name, path, sizeof path);
    for (slash = path; *slash; slash++) if (*slash == '\\') *slash = '/';
    slash = strrchr(path, '/');
    if (slash) {
        *slash = 0;
        if (stat(*path ? path : "/", &st) || !S_ISDIR(st.st_mode)) LEAVE(INVALID_PATH);
        *slash = '/';
    }
    snprintf(c->prefix, sizeof c->prefix, "%s", path);
    c->digits = digits;
    LEAVE(OK);
}
EXPORT int LorsaRiaSetDownloadMode(void *h, int mode) {
    ENTER(h);
    if (mode < 0 || mode > 2) LEAVE(INVALID_PARM);
    c->download = mode;
    LEAVE(OK);
}
/* 0x2 PC, 0x8 card, 0xA both */
EXPORT int LorsaRiaSetSaveTarget(void *h, int target) {
    ENTER(h);
    if (target != 2 && target != 8 && target != 10) LEAVE(INVALID_PARM);
    if (c->busy) LEAVE(BUSY);
    c->target = target;
    LEAVE(OK);
}
EXPORT int LorsaRiaSetImageCounter(void *h, uint32_t counter) { ENTER(h); c->counter = counter; LEAVE(OK); }
EXPORT int LorsaRiaGetImageCounter(void *h, uint32_t *counter) { ENTER(h); *counter = c->counter; LEAVE(OK); }
EXPORT void LorsaRiaReleaseEvent(void *data) { xfree(data); }

/* ---- shooting ---- */
static int denied_reason(const connection *c) {
    if (c->val[S_MODE] == MODE_BULB || c->val[S_SHUTTER] == SHUTTER_BULB) return 3;
    if (c->val[S_DRIVE] == DRIVE_SELF_TIMER) return 2;
    if (c->cf[CF_MIRROR_LOCKUP]) return 1;
    return 0;
}
EXPORT int LorsaRiaIsShootingAllowed(void *h, int *reason) {
    ENTER(h);
    *reason = denied_reason(c);
    LEAVE(*reason ? DENIED : OK);
}

/* Called with the lock held; the callback runs without it, as it may call back in. */
static void send_event(connection *c, void *h, uint32_t id, uint32_t size, void *data) {
    notification_cb cb = c->closing ? NULL : c->cb;
    event ev = { id, size, data };
    pthread_mutex_unlock(&lock);
    if (cb) cb(h, &ev);
    else xfree(data);
    pthread_mutex_lock(&lock);
}

static int file_exists(const connection *c, uint32_t number, const char *ext) {
    char path[1100];
    snprintf(path, sizeof path, "%s%0*u%s", c->prefix, c->digits, number, ext);
    return access(path, F_OK) == 0;
}

static int write_image(const char *path, int raw) {
    static const unsigned char jpeg[] = { /* an 8x8 white JPEG */
        0xff, 0xd8, 0xff, 0xe0, 0x00, 0x10, 0x4a, 0x46, 0x49, 0x46, 0x00, 0x01, 0x01, 0x00, 0x00, 0x01,
        0x00, 0x01, 0x00, 0x00, 0xff, 0xdb, 0x00, 0x43, 0x00, 0x10, 0x0b, 0x0c, 0x0e, 0x0c, 0x0a, 0x10,
        0x0e, 0x0d, 0x0e, 0x12, 0x11, 0x10, 0x13, 0x18, 0x28, 0x1a, 0x18, 0x16, 0x16, 0x18, 0x31, 0x23,
        0x25, 0x1d, 0x28, 0x3a, 0x33, 0x3d, 0x3c, 0x39, 0x33, 0x38, 0x37, 0x40, 0x48, 0x5c, 0x4e, 0x40,
        0x44, 0x57, 0x45, 0x37, 0x38, 0x50, 0x6d, 0x51, 0x57, 0x5f, 0x62, 0x67, 0x68, 0x67, 0x3e, 0x4d,
        0x71, 0x79, 0x70, 0x64, 0x78, 0x5c, 0x65, 0x67, 0x63, 0xff, 0xc0, 0x00, 0x0b, 0x08, 0x00, 0x08,
        0x00, 0x08, 0x01, 0x01, 0x11, 0x00, 0xff, 0xc4, 0x00, 0x14, 0x00, 0x01, 0x00, 0x00, 0x00, 0x00,
        0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x07, 0xff, 0xc4, 0x00, 0x14,
        0x10, 0x01, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00, 0x00,
        0x00, 0x00, 0xff, 0xda, 0x00, 0x08, 0x01, 0x01, 0x00, 0x00, 0x3f, 0x00, 0x40, 0x7f, 0xff, 0xd9 };
    static const unsigned char cr2[16] = { 'I', 'I', 0x2a, 0, 0x10, 0, 0, 0, 'C', 'R', 2, 0 };
    int fd = open(path, O_WRONLY | O_CREAT | O_EXCL, 0644), ok;
    if (fd < 0) return 0;
    ok = raw ? write(fd, cr2, sizeof cr2) == (ssize_t)sizeof cr2 : write(fd, jpeg, sizeof jpeg) == (ssize_t)sizeof jpeg;
    return close(fd) == 0 && ok;
}

static void *shot_worker(void *arg) {
    void *h = arg;
    connection *c;
    const entry *q;
    const char *af = getenv("LORSARIA7_AF_FAIL");
    uint32_t number;
    int file, files = 0, level;
    pthread_mutex_lock(&lock);
    c = conns[(intptr_t)h - 1];
    q = find_entry(S_QUALITY, c->val[S_QUALITY]);
    if (af && !strcmp(af, "1")) {
        send_event(c, h, EV_AF_FAILED, 0, NULL);
        goto done;
    }
    for (number = c->counter; file_exists(c, number, ".CR2") || file_exists(c, number, ".JPG"); number++) {}
    /* RAW qualities give a CR2 first, every quality but RAW alone a JPG */
    for (file = 1; file >= 0; file--) {
        char path[1100];
        int p;
        if (file == 1 ? strncmp(q->t, "RAW", 3) != 0 : q->v == QUALITY_RAW) continue;
        if (files++) { /* the camera turns to the JPG after the CR2 */
            pthread_mutex_unlock(&lock);
            usleep(300000);
            pthread_mutex_lock(&lock);
        }
        send_event(c, h, EV_JPG_READY + file, 0, NULL);
        if (c->download != 1 || !(c->target & 2)) {
            send_event(c, h, EV_JPG_DISCARDED + file, 0, NULL);
            continue;
        }
        for (p = 0; p <= 100; p += 25) {
            send_event(c, h, EV_DOWNLOADING, (uint32_t)p, NULL);
            pthread_mutex_unlock(&lock);
            if (p < 100) usleep(60000);
            pthread_mutex_lock(&lock);
        }
        snprintf(path, sizeof path, "%s%0*u%s", c->prefix, c->digits, number, file ? ".CR2" : ".JPG");
        if (write_image(path, file)) {
            uint32_t bytes = 0;
            uint16_t *text = utf8_to_utf16(path, &bytes);
            send_event(c, h, EV_JPG_SAVED + file, bytes, text);
        } else {
            send_event(c, h, EV_JPG_SAVE_FAILED + file, 0, NULL);
        }
    }
    c->counter = number + 1;
    if ((c->target & 8) && c->card_total) c->card_free -= c->card_free < q->kb ? c->card_free : q->kb;
    level = battery_level(c->battery);
    if (c->battery > 0) c->battery--;
    if (battery_level(c->battery) != level) send_event(c, h, EV_BATTERY, (uint32_t)battery_level(c->battery), NULL);
    if (c->battery == 0) {
        c->connected = 0;
        c->busy = 0;
        send_event(c, h, EV_DISCONNECTED, 0, NULL);
        goto out;
    }
done:
    c->busy = 0;
    send_event(c, h, EV_SETTINGS, 0, NULL);
out:
    if (c->closing) { conns[(intptr_t)h - 1] = NULL; xfree(c); }
    pthread_mutex_unlock(&lock);
    return NULL;
}

EXPORT int LorsaRiaShoot(void *h) {
    pthread_t thread;
    ENTER(h);
    if (c->busy) LEAVE(BUSY);
    if (denied_reason(c)) LEAVE(DENIED);
    c->busy = 1;
    if (pthread_create(&thread, NULL, shot_worker, h)) { c->busy = 0; LEAVE(ERR); }
    pthread_detach(thread);
    LEAVE(OK);
}
