/*
 * STAND-IN for the host that CalleLor reaches through FSUIPC_Declares.vb: it plays Windows'
 * part (user32/kernel32: FindWindowExA, RegisterWindowMessageA, GlobalAddAtomA/GlobalDeleteAtom,
 * CreateFileMappingA, MapViewOfFile(Ex), UnmapViewOfFile, CloseHandle, GetLastError,
 * GetCurrentProcessId, Sleep, RtlMoveMemory, RtlZeroMemory, SendMessageTimeoutA) and the flight
 * simulator's FSUIPC side. Under Mono, CalleLor.dll.config maps "user32" and "kernel32" here.
 *
 * Simulator side: when SendMessageTimeoutA brings the registered message to the simulator window,
 * the atom in wParam names the file mapping holding the request records (read records:
 * id 1, offset, size, pointer-sized destination, then room for the data; write records: id 2,
 * offset, size, data; a zero id ends the list). Reads are filled from a 64 KB offset table that
 * holds a simulated aircraft (position, attitude, speeds, time, environment, payload, radios,
 * traffic); writes are stored in it, and a few writes act as the simulator would: a weather
 * command at 0xC800 stores the weather block per station and bumps the change counter at
 * 0xC024, a request at 0xCC04 loads a station's stored weather into 0xCC00, a traffic request at
 * 0xD000 answers at 0xD008/0xD010, and scroll messages and controls are logged.
 *
 * No simulator: when the environment variable FSUIPC_STANDIN_NOSIM is set (not empty),
 * FindWindowExA finds no window and SendMessageTimeoutA fails with ERROR_INVALID_WINDOW_HANDLE.
 * Log: FSUIPC_STANDIN_LOG names a file that receives one line per write record.
 * Tests look at the offset table through fsuipc_standin_peek / fsuipc_standin_poke.
 *
 * Build: gcc -shared -fPIC -O2 -o libFSUIPCStandIn.so fsuipc_standin.c  (CalleLor.vbproj runs it).
 */
#define _GNU_SOURCE
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/mman.h>
#include <unistd.h>
#include <pthread.h>

#define EXPORT __attribute__((visibility("default")))

#define SIM_CLASS "Microsoft Flight Simulator - FS2002"
#define SIM_HWND 0x00010010
#define ERROR_ALREADY_EXISTS 183
#define ERROR_INVALID_WINDOW_HANDLE 1400
#define ERROR_INVALID_HANDLE 6
#define FS6IPC_MESSAGE_SUCCESS 1
#define FS6IPC_MESSAGE_FAILURE 0

typedef struct { int32_t dwId, dwOffset, nBytes; void *pDest; } read_hdr;   /* FS6IPC_READSTATEDATA_HDR */
typedef struct { int32_t dwId, dwOffset, nBytes; } write_hdr;               /* FS6IPC_WRITESTATEDATA_HDR */

static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static __thread int32_t last_error;
static uint8_t sim[0x10000];
static int sim_ready;

/* ---------------- Windows' part ---------------- */

#define MAX_NAMES 64
static struct { char name[256]; int refs; } atoms[MAX_NAMES];
static char messages[MAX_NAMES][256];
static struct { char name[256]; uint8_t *mem; size_t size; int open; } maps[16];

static int names_equal(const char *a, const char *b) { return strcasecmp(a, b) == 0; }

EXPORT int32_t GetLastError(void) { return last_error; }
EXPORT int32_t GetCurrentProcessId(void) { return (int32_t)getpid(); }
EXPORT void Sleep(int32_t ms) { if (ms > 0) usleep((useconds_t)ms * 1000); }
EXPORT void RtlMoveMemory(void *dst, const void *src, int32_t n) { if (n > 0) memmove(dst, src, (size_t)n); }
EXPORT void RtlZeroMemory(void *dst, int32_t n) { if (n > 0) memset(dst, 0, (size_t)n); }

static int no_simulator(void)
{
    const char *v = getenv("FSUIPC_STANDIN_NOSIM");
    return v != NULL && *v != 0;
}

EXPORT int32_t FindWindowExA(int32_t parent, int32_t after, const char *cls, const char *title)
{
    (void)parent; (void)after; (void)title;
    if (no_simulator() || cls == NULL || strcmp(cls, SIM_CLASS) != 0) return 0;
    return SIM_HWND;
}

EXPORT int32_t RegisterWindowMessageA(const char *name)
{
    int i;
    if (name == NULL || !*name) { last_error = 87; return 0; }
    pthread_mutex_lock(&lock);
    for (i = 0; i < MAX_NAMES && messages[i][0]; i++)
        if (names_equal(messages[i], name)) break;
    if (i < MAX_NAMES && !messages[i][0]) snprintf(messages[i], sizeof messages[i], "%s", name);
    pthread_mutex_unlock(&lock);
    return i < MAX_NAMES ? 0xC000 + i : 0;
}

EXPORT int32_t GlobalAddAtomA(const char *name)
{
    int i, free_slot = -1, atom = 0;
    if (name == NULL || !*name) return 0;
    pthread_mutex_lock(&lock);
    for (i = 0; i < MAX_NAMES; i++) {
        if (atoms[i].refs > 0 && names_equal(atoms[i].name, name)) { atoms[i].refs++; atom = 0xC000 + i; break; }
        if (atoms[i].refs == 0 && free_slot < 0) free_slot = i;
    }
    if (!atom && free_slot >= 0) {
        snprintf(atoms[free_slot].name, sizeof atoms[free_slot].name, "%s", name);
        atoms[free_slot].refs = 1;
        atom = 0xC000 + free_slot;
    }
    pthread_mutex_unlock(&lock);
    return atom;
}

EXPORT int32_t GlobalDeleteAtom(int32_t atom)
{
    int i = atom - 0xC000;
    pthread_mutex_lock(&lock);
    if (i >= 0 && i < MAX_NAMES && atoms[i].refs > 0) atoms[i].refs--;
    pthread_mutex_unlock(&lock);
    return 0;
}

EXPORT int32_t CreateFileMappingA(int32_t hFile, int32_t attrs, int32_t protect, int32_t sizeHigh, int32_t sizeLow, const char *name)
{
    int i, free_slot = -1;
    int32_t h = 0;
    (void)hFile; (void)attrs; (void)protect; (void)sizeHigh;
    pthread_mutex_lock(&lock);
    last_error = 0;
    for (i = 0; i < 16; i++) {
        if (maps[i].open && name && names_equal(maps[i].name, name)) { last_error = ERROR_ALREADY_EXISTS; maps[i].open++; h = 0x100 + i; break; }
        if (!maps[i].open && free_slot < 0) free_slot = i;
    }
    if (!h && free_slot >= 0 && sizeLow > 0) {
        /* Below 2 GB, so the address fits the Integer the Declares return. */
        void *mem = mmap(NULL, (size_t)sizeLow, PROT_READ | PROT_WRITE, MAP_PRIVATE | MAP_ANONYMOUS | MAP_32BIT, -1, 0);
        if (mem != MAP_FAILED) {
            snprintf(maps[free_slot].name, sizeof maps[free_slot].name, "%s", name ? name : "");
            maps[free_slot].mem = mem;
            maps[free_slot].size = (size_t)sizeLow;
            maps[free_slot].open = 1;
            h = 0x100 + free_slot;
        }
    }
    pthread_mutex_unlock(&lock);
    return h;
}

EXPORT int32_t MapViewOfFileEx(int32_t h, int32_t access, int32_t offHigh, int32_t offLow, int32_t n, void *base)
{
    int i = h - 0x100;
    (void)access; (void)offHigh; (void)offLow; (void)n; (void)base;
    if (i < 0 || i >= 16 || !maps[i].open) { last_error = ERROR_INVALID_HANDLE; return 0; }
    return (int32_t)(intptr_t)maps[i].mem;
}

EXPORT int32_t MapViewOfFile(int32_t h, int32_t access, int32_t offHigh, int32_t offLow, int32_t n)
{
    return MapViewOfFileEx(h, access, offHigh, offLow, n, NULL);
}

EXPORT int32_t UnmapViewOfFile(void *p) { return p != NULL; }

EXPORT int32_t CloseHandle(int32_t h)
{
    int i = h - 0x100;
    pthread_mutex_lock(&lock);
    if (i >= 0 && i < 16 && maps[i].open && --maps[i].open == 0) {
        munmap(maps[i].mem, maps[i].size);
        maps[i].mem = NULL;
    }
    pthread_mutex_unlock(&lock);
    return 1;
}

/* ---------------- The simulator's FSUIPC side ---------------- */

static void put16(int off, int16_t v) { memcpy(sim + off, &v, 2); }
static void put32(int off, int32_t v) { memcpy(sim + off, &v, 4); }
static void put64(int off, int64_t v) { memcpy(sim + off, &v, 8); }
static void putf(int off, float v) { memcpy(sim + off, &v, 4); }
static void putd(int off, double v) { memcpy(sim + off, &v, 8); }
static void puts_(int off, const char *s) { memcpy(sim + off, s, strlen(s) + 1); }
static int32_t get32(int off) { int32_t v; memcpy(&v, sim + off, 4); return v; }

#define TWO32 4294967296.0

/* A Cessna on a climb-out near Seattle on a June afternoon, with two aircraft nearby. */
#define FSUIPC_VERSION 0x39990000
#define FS_VERSION ((int32_t)0xFADE0008)   /* FS2004; its high word sits at 0x330A */

static void init_sim(void)
{
    const double lat = 47.4490, lon = -122.3093, alt_m = 914.4, hdg = 160.0, magvar = -15.7;
    const double stations[4] = { 170.0, 160.0, 0.0, 40.0 };
    int i;
    put32(0x3304, FSUIPC_VERSION);
    put32(0x3308, FS_VERSION);
    put64(0x0560, (int64_t)(lat * 10001750.0 * TWO32 / 90.0));
    put64(0x0568, (int64_t)(lon * TWO32 * TWO32 / 360.0));
    put64(0x0570, (int64_t)(alt_m * TWO32));
    put32(0x0578, (int32_t)(-3.0 * TWO32 / 360.0));   /* pitch */
    put32(0x057C, (int32_t)(5.0 * TWO32 / 360.0));    /* bank */
    put32(0x0580, (int32_t)(uint32_t)(hdg * TWO32 / 360.0));
    put16(0x0B4C, 132);                   /* ground altitude, m */
    put16(0x0E90, 12);                    /* wind speed, kt */
    put16(0x0E92, (int16_t)(uint16_t)(270.0 * 65536.0 / 360.0));
    put16(0x0E8A, 1000);                  /* visibility, 1/100 mile */
    put16(0x0EEE, 500);                   /* surface wind layer top, m */
    put16(0x02A0, (int16_t)(magvar * 65536.0 / 360.0));
    sim[0x115E] = 2;                      /* day */
    sim[0x0238] = 14; sim[0x0239] = 30; sim[0x023A] = 0; sim[0x023B] = 21; sim[0x023C] = 30;
    put16(0x023E, 166); put16(0x0240, 2004);
    put16(0x0264, 0);                     /* not paused */
    put16(0x0840, 0);                     /* not crashed */
    sim[0x3364] = 0;                      /* ready to fly */
    put16(0x11BA, 625);                   /* 1 g */
    sim[0x3367] = 0;                      /* exits closed */
    sim[0x3102] = 1; sim[0x3103] = 1;     /* electrics, avionics */
    put32(0x02B4, (int32_t)(105.0 * 1852.0 / 3600.0 * 65536.0));   /* ground speed */
    put32(0x02B8, 110 * 128);             /* TAS */
    put32(0x02BC, 100 * 128);             /* IAS */
    put32(0x02C8, (int32_t)(2.54 * 256)); /* vertical speed, m/s */
    put32(0x0574, (int32_t)alt_m);
    put16(0x0BC8, 0); sim[0x036C] = 0; sim[0x036D] = 0; put16(0x0366, 0);
    put16(0x034E, 0x2345); put16(0x3118, 0x2180); sim[0x3122] = 0x80;   /* COM1 123.45, COM2 121.80 */
    puts_(0x3D00, "Stand-in Skyhawk SP");
    puts_(0x313C, "N172SB");
    putd(0x30C0, 2350.0);                 /* loaded weight, lb */
    putd(0x1330, 1680.0);                 /* empty weight, lb */
    put32(0x13FC, 4);
    for (i = 0; i < 4; i++) putd(0x1400 + 48 * i, stations[i]);
    put32(0xC024, 1);                     /* weather change counter */
    /* Traffic table: entry size, count, then id, lat, lon, alt (m), call sign at +22. */
    put16(0xF000, 40); put16(0xF004, 2);
    put32(0xF080, 101); putf(0xF084, 47.4700f); putf(0xF088, -122.3000f); putf(0xF08C, 1200.0f); puts_(0xF080 + 22, "ASA512");
    put32(0xF0A8, 102); putf(0xF0AC, 47.5660f); putf(0xF0B0, -122.3000f); putf(0xF0B4, 600.0f); puts_(0xF0A8 + 22, "N9876Q");
    sim_ready = 1;
}

/* Weather blocks stored per station by weather commands. */
static struct { char icao[5]; uint8_t block[0x400]; } stations_wx[64];
static int n_stations_wx;

static void log_line(const char *fmt, int a, int b, const char *s)
{
    const char *path = getenv("FSUIPC_STANDIN_LOG");
    FILE *f;
    if (!path || !*path || !(f = fopen(path, "a"))) return;
    fprintf(f, fmt, a, b, s ? s : "");
    fputc('\n', f);
    fclose(f);
}

static void store_station_weather(void)
{
    char icao[5] = { 0 };
    int i;
    memcpy(icao, sim + 0xC808, 4);
    for (i = 0; i < n_stations_wx; i++) if (!strcmp(stations_wx[i].icao, icao)) break;
    if (i == n_stations_wx) {
        if (n_stations_wx == 64) return;
        n_stations_wx++;
    }
    memcpy(stations_wx[i].icao, icao, 5);
    memcpy(stations_wx[i].block, sim + 0xC800, 0x400);
}

static void weather_command(uint16_t cmd)
{
    switch (cmd & 0xFF) {
    case 1: case 2:      /* set / set exact (also as pending) */
        store_station_weather();
        break;
    case 3:              /* clear */
        n_stations_wx = 0;
        break;
    default:             /* dynamics (4), activate (256): the values stay in the table */
        break;
    }
    put32(0xC024, get32(0xC024) + 1);
    log_line("weather command %d, signature %d", cmd, get32(0xC804), NULL);
}

static void station_weather_request(void)
{
    char icao[5] = { 0 };
    int i;
    memcpy(icao, sim + 0xCC08, 4);
    for (i = 0; i < n_stations_wx; i++) {
        if (!strcmp(stations_wx[i].icao, icao)) { memcpy(sim + 0xCC00, stations_wx[i].block, 0x400); return; }
    }
    memset(sim + 0xCC00, 0, 0x400);
    memcpy(sim + 0xCC08, icao, 4);
}

static void traffic_request(void)
{
    int32_t id = get32(0xD00C);
    int n = (int16_t)(sim[0xF004] | sim[0xF005] << 8), size = sim[0xF000] | sim[0xF001] << 8, i;
    memset(sim + 0xD010, 0, 48);
    for (i = 0; i < n; i++) {
        int e = 0xF080 + size * i;
        if (get32(e) == id) {
            const char *cs = (const char *)sim + e + 22;
            memcpy(sim + 0xD010, cs, strlen(cs));
            memcpy(sim + 0xD010 + strlen(cs) + 1, "B738", 4);
            break;
        }
    }
    put32(0xD008, get32(0xD008) + 1);
}

static int32_t library_version;
static int overlaps(int off, int n, int at) { return at >= off && at < off + n; }

static void on_write(int off, int n)
{
    log_line("write %04X %d", off, n, NULL);

    if (overlaps(off, n, 0xC800)) weather_command((uint16_t)(sim[0xC800] | sim[0xC801] << 8));
    if (overlaps(off, n, 0xCC04) && get32(0xCC04) == 0x217C) station_weather_request();
    if (overlaps(off, n, 0xD000) && get32(0xD000) == 0x623E) traffic_request();
    if (overlaps(off, n, 0x3380)) {
        char msg[129] = { 0 };
        memcpy(msg, sim + 0x3380, 128);
        log_line("scroll message (%d, %d): %s", 0, 0, msg);
    }
    if (overlaps(off, n, 0x3110)) log_line("control %d param %d", get32(0x3110), get32(0x3114), NULL);
}

/* Serves the request records in one view; returns FS6IPC_MESSAGE_SUCCESS or _FAILURE. */
static int serve(uint8_t *view, size_t size)
{
    size_t p = 0;
    for (;;) {
        int32_t id;
        if (p + 4 > size) return FS6IPC_MESSAGE_FAILURE;
        memcpy(&id, view + p, 4);
        if (id == 0) return FS6IPC_MESSAGE_SUCCESS;
        if (id == 1) {
            read_hdr h;
            if (p + sizeof h > size) return FS6IPC_MESSAGE_FAILURE;
            memcpy(&h, view + p, sizeof h);
            if (h.nBytes < 0 || h.dwOffset < 0 || p + sizeof h + (size_t)h.nBytes > size) return FS6IPC_MESSAGE_FAILURE;
            memset(view + p + sizeof h, 0, (size_t)h.nBytes);
            if (h.dwOffset < 0x10000) {
                int n = h.dwOffset + h.nBytes > 0x10000 ? 0x10000 - h.dwOffset : h.nBytes;
                memcpy(view + p + sizeof h, sim + h.dwOffset, (size_t)n);
            }
            p += sizeof h + (size_t)h.nBytes;
        } else if (id == 2) {
            write_hdr h;
            if (p + sizeof h > size) return FS6IPC_MESSAGE_FAILURE;
            memcpy(&h, view + p, sizeof h);
            if (h.nBytes < 0 || h.dwOffset < 0 || p + sizeof h + (size_t)h.nBytes > size) return FS6IPC_MESSAGE_FAILURE;
            if (h.dwOffset < 0x10000) {
                int n = h.dwOffset + h.nBytes > 0x10000 ? 0x10000 - h.dwOffset : h.nBytes;
                uint8_t versions[8];
                memcpy(versions, sim + 0x3304, 8);
                memcpy(sim + h.dwOffset, view + p + sizeof h, (size_t)n);
                /* The client's library version goes to 0x330A; the version words read back stay. */
                if (h.dwOffset < 0x330C && h.dwOffset + n > 0x3304) {
                    if (overlaps(h.dwOffset, n, 0x330A)) memcpy(&library_version, sim + 0x330A, 2);
                    memcpy(sim + 0x3304, versions, 8);
                }
                on_write(h.dwOffset, n);
            }
            p += sizeof h + (size_t)h.nBytes;
        } else {
            return FS6IPC_MESSAGE_FAILURE;
        }
    }
}

EXPORT int32_t SendMessageTimeoutA(int32_t hwnd, int32_t msg, int32_t wParam, int32_t lParam, int32_t flags, int32_t timeout, int32_t *result)
{
    int i, m, answer = 0;
    (void)lParam; (void)flags; (void)timeout;
    if (hwnd != SIM_HWND || no_simulator()) { last_error = ERROR_INVALID_WINDOW_HANDLE; return 0; }
    last_error = 0;
    pthread_mutex_lock(&lock);
    if (!sim_ready) init_sim();
    i = wParam - 0xC000;
    if (msg >= 0xC000 && msg < 0xC000 + MAX_NAMES && names_equal(messages[msg - 0xC000], "FsasmLib:FSUIPC")
        && i >= 0 && i < MAX_NAMES && atoms[i].refs > 0) {
        for (m = 0; m < 16; m++) {
            if (maps[m].open && names_equal(maps[m].name, atoms[i].name)) { answer = serve(maps[m].mem, maps[m].size); break; }
        }
    }
    pthread_mutex_unlock(&lock);
    if (result) *result = answer;
    return 1;
}

/* ---------------- For tests: look at or set the offset table ---------------- */

EXPORT int32_t fsuipc_standin_peek(int32_t offset, void *buf, int32_t n)
{
    if (offset < 0 || n < 0 || offset + n > 0x10000) return 0;
    pthread_mutex_lock(&lock);
    if (!sim_ready) init_sim();
    memcpy(buf, sim + offset, (size_t)n);
    pthread_mutex_unlock(&lock);
    return n;
}

EXPORT int32_t fsuipc_standin_poke(int32_t offset, const void *buf, int32_t n)
{
    if (offset < 0 || n < 0 || offset + n > 0x10000) return 0;
    pthread_mutex_lock(&lock);
    if (!sim_ready) init_sim();
    memcpy(sim + offset, buf, (size_t)n);
    pthread_mutex_unlock(&lock);
    return n;
}
