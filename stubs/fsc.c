/* fsc.c - a plain stand-in for the scanner SDK (FSC.dll, loaded by Mono as libFSC.so)
 * and for the device behind it. It stores what it is sent, gives it back when asked,
 * and logs every call as one line (name, handle, ret, then what it received).
 *
 * Environment:
 *   FSC_PORT    the one port the device answers on (unset: every port; another port: error 5)
 *   FSC_LOG     file each call is appended to, one line a call (unset: standard error);
 *               read at every call
 *   FSC_RECORDS text file, one batch record a line (missing or unset: no records)
 *   FSC_FRAMES  text file, one terminal frame a line, delivered after EnableDecodeNotify
 *               as the file grows (at most one frame each 200 ms)
 */
#define _GNU_SOURCE
#include <pthread.h>
#include <stdarg.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>
#include <unistd.h>

#define MAXH 256
typedef void (*data_cb)(void *buf, int len);

static pthread_mutex_t g_lock = PTHREAD_MUTEX_INITIALIZER, log_lock = PTHREAD_MUTEX_INITIALIZER;
static struct { int issued, open, err; } conns[MAXH];
static int next_h = 1, last_h = 0;
static unsigned char code39[9], ean[8], wifi[12]; /* stored settings, one device */
static int locked;

static struct {                                   /* decode notification */
    pthread_t th; int running, *stop, h, size, nsfx;  /* stop: the running thread's own flag */
    data_cb cb; void *info; unsigned char sfx[2];
} N;
static char *fr_path; static long fr_off;         /* place in the frames file */

static const char *c39_names[] = { "PrimaryFormatSelection", "StartStopSymbolTransmission",
    "Code32LeadingA_Transmission", "MOD43CheckDigitVerification", "CheckDigitTransmission",
    "Code39Buffering", "MinimumLength", "MaximumLength", "Code39SecurityLevel" };
static const char *ean_names[] = { "EAN8_Expansion", "EAN13_CheckDigitTransmission",
    "EAN8_CheckDigitTransmission", "ISBN_ISSN_ReadingCheck", "SupplementDigitsSelection",
    "ForceSupplementDigitsOutput", "EAN_FamilyAddendaSeparator", "EAN_SupplementControl" };
static const char *wf_names[] = { "WifiMacAddress", "SleepTimeoutOfConnectState",
    "SleepTimeoutOfDisConnectState", "KeepAliveTimeout", "ReconnectInterval",
    "PowerSavingMode", "COMPortValidation" };
static const char *ident[] = { "STAND-IN", "FSC-STUB", "HW-STUB-1", "SW-STUB-1" };
static const char *info_names[] = { "CUSTOM_ID", "MODULE_NO", "HARDWARE_ID", "SOFTWARE_ID" };

/* ---- log ---- */
static void logf_(const char *fmt, ...)
{
    va_list ap;
    pthread_mutex_lock(&log_lock);
    const char *p = getenv("FSC_LOG");
    FILE *f = (p && *p) ? fopen(p, "a") : stderr;
    if (f) {
        va_start(ap, fmt); vfprintf(f, fmt, ap); va_end(ap);
        fputc('\n', f);
        if (f != stderr) fclose(f); else fflush(f);
    }
    pthread_mutex_unlock(&log_lock);
}

/* copy of n bytes with newline, CR and NUL written as \n, \r, \0 so a call stays one line */
static char *esc(const char *s, size_t n)
{
    char *o = malloc(2 * n + 1), *q = o;
    for (size_t i = 0; s && i < n; i++) {
        char c = s[i];
        if (c == '\n' || c == '\r' || c == 0) { *q++ = '\\'; *q++ = c == '\n' ? 'n' : c == '\r' ? 'r' : '0'; }
        else *q++ = c;
    }
    *q = 0;
    return o;
}

/* name=value for each byte field of a settings struct (field 0 of Wi-Fi is the 6-byte MAC) */
static char *fields(const unsigned char *v, const char **names, int n, int wide)
{
    static __thread char b[512];
    int k = 0;
    for (int i = 0; i < n; i++) {
        if (wide && i == 0)
            k += snprintf(b + k, sizeof b - k, " %s=%02X:%02X:%02X:%02X:%02X:%02X", names[0],
                          v[0], v[1], v[2], v[3], v[4], v[5]);
        else
            k += snprintf(b + k, sizeof b - k, " %s=%u", names[i], v[wide ? i + 5 : i]);
    }
    return b;
}

/* ---- connections ---- */
static int resolve(int h) { return h == 0 ? last_h : h; }

/* checks the handle (ok=0: bad parameter), stores and returns the error code; 0 = success */
static int check(int h, int ok)
{
    pthread_mutex_lock(&g_lock);
    int r, i = resolve(h);
    if (i <= 0 || i >= MAXH || !conns[i].issued || !conns[i].open) r = 1;
    else r = ok ? 0 : 2;
    if (i > 0 && i < MAXH && conns[i].issued) conns[i].err = r;
    pthread_mutex_unlock(&g_lock);
    return r;
}

static int search(const char *name, const char *s)
{
    const char *want = getenv("FSC_PORT");
    char port[128] = "";
    const char *colon = s ? strchr(s, ':') : NULL;
    if (s) snprintf(port, sizeof port, "%.*s", (int)(colon ? colon - s : (long)strlen(s)), s);
    int err = !*port ? 2 : (want && *want && strcasecmp(want, port)) ? 5 : 0;
    pthread_mutex_lock(&g_lock);
    int h = next_h;
    next_h = next_h + 1 < MAXH ? next_h + 1 : 1;
    conns[h].issued = 1; conns[h].open = !err; conns[h].err = err;
    if (!err) last_h = h;
    pthread_mutex_unlock(&g_lock);
    logf_("%s h=%d ret=%d LastError=%d Port=%s Baud=%s Str=%s", name, h, h, err, port,
          colon ? colon + 1 : "", s ? s : "(null)");
    return h;
}
int SearchCOMA(const char *s) { return search("SearchCOMA", s); }
/* the wide entry point reads UTF-16 (Windows wchar_t); characters past ASCII become '?' */
int SearchCOMW(const uint16_t *w)
{
    char s[128]; size_t n = 0;
    for (; w && w[n] && n < sizeof s - 1; n++) s[n] = w[n] < 128 ? (char)w[n] : '?';
    s[n] = 0;
    return search("SearchCOMW", w ? s : NULL);
}

int IfConnected(int h)
{
    pthread_mutex_lock(&g_lock);
    int i = resolve(h), r = i > 0 && i < MAXH && conns[i].open;
    pthread_mutex_unlock(&g_lock);
    logf_("IfConnected h=%d ret=%d", h, r);
    return r;
}

int GetLastErrorCode(int h)
{
    pthread_mutex_lock(&g_lock);
    int i = resolve(h), r = (i > 0 && i < MAXH && conns[i].issued) ? conns[i].err : 1;
    pthread_mutex_unlock(&g_lock);
    logf_("GetLastErrorCode h=%d ret=%d", h, r);
    return r;
}

int Disconnect(int h)
{
    pthread_t th; int join = 0, ok = 0;
    pthread_mutex_lock(&g_lock);
    int i = resolve(h);
    if (i > 0 && i < MAXH && conns[i].open) {
        ok = 1; conns[i].open = 0; conns[i].err = 0;
        if (N.running && N.h == i) { *N.stop = 1; N.running = 0; th = N.th; join = 1; }
    } else if (i > 0 && i < MAXH && conns[i].issued) conns[i].err = 1;
    pthread_mutex_unlock(&g_lock);
    if (join) {
        if (pthread_equal(th, pthread_self())) pthread_detach(th);
        else pthread_join(th, NULL);
    }
    logf_("Disconnect h=%d ret=%d NotifyStopped=%d", h, ok, join);
    return ok;
}

/* ---- device info, settings ---- */
int GetDeviceInfo(int i, unsigned char *info, uint32_t option)
{
    int r = check(i, info != NULL);
    char b[512]; int k = 0;
    for (int f = 0; f < 4; f++)
        if (!r && (option >> f & 1)) {
            strncpy((char *)info + 64 * f, ident[f], 64);
            k += snprintf(b + k, sizeof b - k, " %s=%s", info_names[f], ident[f]);
        }
    b[k] = 0;
    logf_("GetDeviceInfo h=%d ret=%d Option=0x%X%s", i, r, option, b);
    return r;
}

static void copy_fields(unsigned char *dst, const unsigned char *src, uint32_t opt, int n, int wide)
{
    for (int f = 0; f < n; f++)
        if (opt >> f & 1) {
            int off = wide ? (f ? f + 5 : 0) : f, len = wide && !f ? 6 : 1;
            memcpy(dst + off, src + off, len);
        }
}

static int setting(const char *name, int h, unsigned char *p, uint32_t opt, unsigned char *store,
                   const char **names, int n, int wide, int set)
{
    int r = check(h, p != NULL);
    if (!r) {
        pthread_mutex_lock(&g_lock);
        if (set) copy_fields(store, p, opt, n, wide); else copy_fields(p, store, opt, n, wide);
        pthread_mutex_unlock(&g_lock);
    }
    logf_("%s h=%d ret=%d Option=0x%X%s", name, h, r, opt, p ? fields(p, names, n, wide) : " (null)");
    return r;
}
int SetCode39(int h, unsigned char *p, uint32_t o) { return setting("SetCode39", h, p, o, code39, c39_names, 9, 0, 1); }
int GetCode39(int h, unsigned char *p, uint32_t o) { return setting("GetCode39", h, p, o, code39, c39_names, 9, 0, 0); }
int SetEAN(int h, unsigned char *p, uint32_t o) { return setting("SetEAN", h, p, o, ean, ean_names, 8, 0, 1); }
int GetEAN(int h, unsigned char *p, uint32_t o) { return setting("GetEAN", h, p, o, ean, ean_names, 8, 0, 0); }
int SetWifi(int h, unsigned char *p, uint32_t o) { return setting("SetWifi", h, p, o, wifi, wf_names, 7, 1, 1); }
int GetWifi(int h, unsigned char *p, uint32_t o) { return setting("GetWifi", h, p, o, wifi, wf_names, 7, 1, 0); }

int StoreConfiguration(int h) { logf_("StoreConfiguration h=%d ret=0", h); return 0; }

/* ---- indication, messages, lock, programming ---- */
static int simple(const char *name, int h)
{
    int r = check(h, 1);
    logf_("%s h=%d ret=%d", name, h, r);
    return r;
}
int Paging(int h) { return simple("Paging", h); }
int RemoteClear(int h) { return simple("RemoteClear", h); }
int EnterRemoteProgramming(int h) { return simple("EnterRemoteProgramming", h); }
int ExitRemoteProgramming(int h) { return simple("ExitRemoteProgramming", h); }

static char *ind(const unsigned char *p)
{
    static __thread char b[128];
    snprintf(b, sizeof b, "BeepingType=%u NumberOfBeep=%u VibrationDuration=%u NumberOfVibration=%u",
             p[0], p[1], p[2], p[3]);
    return b;
}

int RemoteIndication(int h, const unsigned char *p, uint32_t option)
{
    int r = check(h, p != NULL);
    logf_("RemoteIndication h=%d ret=%d Option=0x%X %s", h, r, option, p ? ind(p) : "(null)");
    return r;
}

/* logs a message struct: CodePage at 0, the indication at iof, optional MessageType (mt),
 * Auto/ManualMessageClear (clr), then the zero-terminated text at Content (cof). */
static int message(const char *name, int h, const unsigned char *p, int iof, int mt, int clr,
                   int cof, const char *extra)
{
    int r = check(h, p != NULL);
    if (!p) { logf_("%s h=%d ret=%d (null)", name, h, r); return r; }
    uint16_t cp; const char *txt; char b[64] = "";
    memcpy(&cp, p, 2); memcpy(&txt, p + cof, sizeof txt);
    if (mt >= 0) snprintf(b, sizeof b, " MessageType=%u", p[mt]);
    char c[80] = "";
    if (clr >= 0) snprintf(c, sizeof c, " AutoMessageClear=%u ManualMessageClear=%u", p[clr], p[clr + 1]);
    char *e = esc(txt, txt ? strlen(txt) : 0);
    logf_("%s h=%d ret=%d CodePage=%u%s %s%s%s Content=%s", name, h, r, cp, b, ind(p + iof), c,
          extra, txt ? e : "(null)");
    free(e);
    return r;
}
int RemoteMessage(int h, const unsigned char *p) { return message("RemoteMessage", h, p, 3, 2, 7, 16, ""); }
int EnterRemoteProgrammingEx(int h, const unsigned char *p) { return message("EnterRemoteProgrammingEx", h, p, 2, -1, -1, 8, ""); }
int ExitRemoteProgrammingEx(int h, const unsigned char *p) { return message("ExitRemoteProgrammingEx", h, p, 2, -1, 6, 16, ""); }

int RemoteLock(int h, const unsigned char *p)
{
    int ok = !check(h, p != NULL);
    pthread_mutex_lock(&g_lock);
    if (ok) locked = 1;
    int l = locked;
    pthread_mutex_unlock(&g_lock);
    return message("RemoteLock", h, p, 2, -1, -1, 8, l ? " Locked=1" : " Locked=0");
}

int RemoteUnlock(int h)
{
    int r = check(h, 1);
    pthread_mutex_lock(&g_lock);
    if (!r) locked = 0;
    int l = locked;
    pthread_mutex_unlock(&g_lock);
    logf_("RemoteUnlock h=%d ret=%d Locked=%d", h, r, l);
    return r;
}

/* ---- batch records ---- */
/* reads the records (non-empty lines of FSC_RECORDS, newline and CR removed); returns count */
static int records(char ***out)
{
    const char *p = getenv("FSC_RECORDS");
    FILE *f = (p && *p) ? fopen(p, "rb") : NULL;
    char *line = NULL, **v = NULL; size_t cap = 0; ssize_t n; int k = 0;
    while (f && (n = getline(&line, &cap, f)) > 0) {
        while (n && (line[n - 1] == '\n' || line[n - 1] == '\r')) line[--n] = 0;
        if (!n) continue;
        v = realloc(v, (k + 1) * sizeof *v);
        v[k++] = strdup(line);
    }
    if (f) fclose(f);
    free(line);
    if (out) *out = v; else { for (int i = 0; i < k; i++) free(v[i]); free(v); }
    return k;
}

int BatchQueryRecordCount(int h, int *count)
{
    int r = check(h, count != NULL), n = r ? 0 : records(NULL);
    if (!r) *count = n;
    logf_("BatchQueryRecordCount h=%d ret=%d RecordCount=%d", h, r, n);
    return r;
}

int BatchTransmitData(int h, const char *path, data_cb cb)
{
    char **v = NULL;
    int r = check(h, 1), n = r ? 0 : records(&v);
    FILE *f = (!r && path && *path) ? fopen(path, "wb") : NULL;
    if (!r && path && *path && !f) r = 2;
    for (int i = 0; i < n; i++) {
        if (f) fprintf(f, "%s\n", v[i]);
        if (cb && r == 0) cb(v[i], (int)strlen(v[i]));
        free(v[i]);
    }
    free(v);
    if (f) fclose(f);
    logf_("BatchTransmitData h=%d ret=%d Records=%d Callback=%d Path=%s", h, r, n, cb != NULL,
          path ? path : "(null)");
    return r;
}

int BatchDeleteRecord(int h)
{
    int r = check(h, 1), n = 0;
    const char *p = getenv("FSC_RECORDS");
    if (!r && p && *p) { n = records(NULL); if (truncate(p, 0)) n = 0; }
    logf_("BatchDeleteRecord h=%d ret=%d Deleted=%d", h, r, n);
    return r;
}

/* ---- terminal session ---- */
int SendSTermData(int h, const unsigned char *d, int len)
{
    int r = check(h, d != NULL && len >= 0);
    char *u = malloc((len > 0 ? len : 0) * 2 + 4); size_t k = 0;
    for (int i = 0; d && i + 1 < len; i += 2) {       /* UTF-16LE -> UTF-8 */
        uint32_t c = d[i] | d[i + 1] << 8;
        if (c >= 0xD800 && c < 0xDC00 && i + 3 < len) {
            uint32_t c2 = d[i + 2] | d[i + 3] << 8;
            if (c2 >= 0xDC00 && c2 < 0xE000) { c = 0x10000 + ((c - 0xD800) << 10) + (c2 - 0xDC00); i += 2; }
        }
        if (c >= 0xD800 && c < 0xE000) c = 0xFFFD;
        if (c < 0x80) u[k++] = c;
        else if (c < 0x800) { u[k++] = 0xC0 | c >> 6; u[k++] = 0x80 | (c & 63); }
        else if (c < 0x10000) { u[k++] = 0xE0 | c >> 12; u[k++] = 0x80 | (c >> 6 & 63); u[k++] = 0x80 | (c & 63); }
        else { u[k++] = 0xF0 | c >> 18; u[k++] = 0x80 | (c >> 12 & 63); u[k++] = 0x80 | (c >> 6 & 63); u[k++] = 0x80 | (c & 63); }
    }
    char *e = esc(u, k);
    logf_("SendSTermData h=%d ret=%d DataLen=%d Data=%s", h, !r, len, e);
    free(e); free(u);
    return !r;
}

static int stopping(int *stop) { pthread_mutex_lock(&g_lock); int s = *stop; pthread_mutex_unlock(&g_lock); return s; }
static void nap(int ms) { struct timespec t = { 0, ms * 1000000L }; nanosleep(&t, NULL); }

static void *notify_main(void *arg)
{
    char *line = NULL; size_t cap = 0; long last_size = -1; int still = 0, *stop = arg;
    while (!stopping(stop)) {
        const char *p = getenv("FSC_FRAMES");
        pthread_mutex_lock(&g_lock);
        if (!fr_path || strcmp(fr_path, p ? p : "")) { free(fr_path); fr_path = strdup(p ? p : ""); fr_off = 0; }
        long off = fr_off;
        pthread_mutex_unlock(&g_lock);
        FILE *f = (p && *p) ? fopen(p, "rb") : NULL;
        ssize_t n = -1; long size = 0;
        if (f) {
            fseek(f, 0, SEEK_END); size = ftell(f);
            if (size < off) off = 0;                  /* file rewritten: start over */
            fseek(f, off, SEEK_SET);
            n = getline(&line, &cap, f);
            fclose(f);
        }
        /* a last line without newline counts once the file has stopped growing for 200 ms */
        still = size == last_size ? still + 1 : 0; last_size = size;
        if (n <= 0 || (line[n - 1] != '\n' && still < 4)) { nap(50); continue; }
        still = 0;
        long next = off + n;
        while (n && (line[n - 1] == '\n' || line[n - 1] == '\r')) line[--n] = 0;
        pthread_mutex_lock(&g_lock);
        fr_off = next;
        if (!n || *stop) { pthread_mutex_unlock(&g_lock); continue; }
        int k = 0, sz = N.size;
        unsigned char *b = N.info;
        for (int i = 0; i < n && k < sz; i++) b[k++] = line[i];
        for (int i = 0; i < N.nsfx && k < sz; i++) b[k++] = N.sfx[i];
        data_cb cb = N.cb; int h = N.h;
        pthread_mutex_unlock(&g_lock);
        char *e = esc((char *)b, k);
        logf_("Notify h=%d len=%d Frame=%s", h, k, e);
        free(e);
        cb(b, k);                                      /* no lock held here */
        for (int i = 0; i < 4 && !stopping(stop); i++) nap(50);
    }
    free(line); free(stop);
    return NULL;
}

int EnableDecodeNotify(int h, void *hwnd, uint32_t option, void *info, int size, data_cb cb)
{
    int r = check(h, info && size > 0 && cb), started = 0;
    unsigned char s2 = option >> 16 & 0xFF, s3 = option >> 24 & 0xFF;
    if (!r) {
        pthread_mutex_lock(&g_lock);
        N.cb = cb; N.info = info; N.size = size; N.nsfx = 0;
        if (s2 != 0xFF) N.sfx[N.nsfx++] = s2;
        if (s3 != 0xFF) N.sfx[N.nsfx++] = s3;
        N.h = resolve(h);
        if (!N.running) {
            N.stop = calloc(1, sizeof *N.stop);
            if (pthread_create(&N.th, NULL, notify_main, N.stop) == 0) N.running = started = 1;
            else { free(N.stop); r = 1; }
        }
        pthread_mutex_unlock(&g_lock);
    }
    char sfx[8] = "";
    if (s2 != 0xFF) sprintf(sfx, "%02X", s2);
    if (s3 != 0xFF) sprintf(sfx + strlen(sfx), "%02X", s3);
    logf_("EnableDecodeNotify h=%d ret=%d hWnd=%p Option=0x%08X info=%p size=%d callback=%p Suffix=%s Started=%d",
          h, !r, hwnd, option, info, size, (void *)(uintptr_t)cb, sfx, started);
    return !r;
}
