/* Shared helper of the native device stand-ins (see stub.h); not a stand-in by itself. */
#include "stub.h"
#include <dlfcn.h>
#include <errno.h>
#include <iconv.h>
#include <ifaddrs.h>
#include <net/if.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <time.h>
#include <unistd.h>

/* iconv with bytes that do not convert skipped; out gets a NUL; returns the bytes written */
static size_t conv(const char *to, const char *from, const char *in, size_t n, char *out, size_t cap)
{
    iconv_t cd = iconv_open(to, from);
    char *ip = (char *)in, *op = out;
    size_t ol = cap - 1;
    if (cd == (iconv_t)-1) return *out = 0;
    while (n && iconv(cd, &ip, &n, &op, &ol) == (size_t)-1 && errno != E2BIG) { ip++; n--; }
    iconv_close(cd);
    *op = 0;
    return op - out;
}

static void out(const char *s, size_t n)
{
    const char *f = getenv("STUB_PRINT_FILE");
    FILE *fp;
    if (!n || !f || !*f || !(fp = fopen(f, "a"))) return;
    fwrite(s, 1, n, fp);
    fclose(fp);
}

/* a marker such as "[BITMAP Sign.bmp]" on a line of its own */
static void mark(const char *s)
{
    const char *f = getenv("STUB_PRINT_FILE");
    FILE *fp;
    int c;
    if (!f || !*f || !(fp = fopen(f, "a+"))) return;
    c = fseek(fp, -1, SEEK_END) == 0 ? fgetc(fp) : '\n';
    fseek(fp, 0, SEEK_END);
    fprintf(fp, "%s[%s]\n", c == '\n' || c == EOF ? "" : "\n", s);
    fclose(fp);
}

static void flush(const unsigned char *t, size_t *k)
{
    char *u = malloc(2 * *k + 4);
    out(u, conv("UTF-8", "CP949", (const char *)t, *k, u, 2 * *k + 4));
    free(u);
    *k = 0;
}

void prn_feed(const unsigned char *b, size_t n)
{
    unsigned char *t = malloc(n + 1);
    size_t i, k = 0;
    for (i = 0; i < n; i++) {
        unsigned c = b[i], cmd = i + 1 < n ? b[i + 1] : 0;
        if (c == 0x1D && cmd == 'k' && i + 2 < n) {     /* GS k m: barcode */
            unsigned m = b[i + 2];
            size_t s = i + 3, e;
            if (m > 6 && s < n) { e = s + 1 + b[s]; s++; }   /* m n d1..dn */
            else for (e = s; e < n && b[e]; e++);           /* d1..dk NUL */
            if (e > n) e = n;
            flush(t, &k);
            prn_barcode(b + s, e - s);
            i = m > 6 ? e - 1 : e;
        } else if (c == 0x1B || c == 0x1C || c == 0x1D) { /* ESC, FS, GS: command and its bytes */
            i += 1 + (cmd && strchr("@2&.", cmd) ? 0 : cmd == '$' ? 2 : 1);
        } else if (c == '\n' || c == '\t' || c >= 0x20) {
            t[k++] = c;                                    /* CR and other controls are dropped */
        }
    }
    flush(t, &k);
    free(t);
}

void prn_barcode(const unsigned char *b, size_t n)
{
    char s[600] = "BARCODE ";
    size_t i, k = 8;
    int set = 0;
    for (i = 0; i < n && k < sizeof s - 3; i++) {
        if (b[i] == '{' && i + 1 < n && b[i + 1] >= 'A' && b[i + 1] <= 'C') set = b[++i]; /* CODE128 set */
        else if (set == 'C' && b[i] < 100) k += sprintf(s + k, "%02d", b[i]);
        else if (b[i] >= 0x20 && b[i] < 0x7f) s[k++] = b[i];
    }
    s[k] = 0;
    mark(s);
}

char *win_path(const char *path)
{
    char *p = path ? strdup(path) : NULL, *q;
    for (q = p; q && *q; q++) if (*q == '\\') *q = '/';
    return p;
}

int prn_bitmap(const char *path)
{
    char *p = win_path(path), s[300];
    int ok = p && access(p, R_OK) == 0;
    if (ok) {
        const char *b = strrchr(p, '/');
        snprintf(s, sizeof s, "BITMAP %s", b ? b + 1 : p);
        mark(s);
    }
    free(p);
    return ok;
}

void spool_add(spool *s, const void *b, size_t n)
{
    if (!n) return;
    if (s->n + n > s->cap) s->p = realloc(s->p, s->cap = (s->n + n) * 2);
    memcpy(s->p + s->n, b, n);
    s->n += n;
}

void spool_str(spool *s, const char *u)
{
    size_t n = u ? strlen(u) : 0;
    char *b = malloc(2 * n + 4);
    spool_add(s, b, conv("CP949", "UTF-8", u ? u : "", n, b, 2 * n + 4));
    free(b);
}

size_t spool_print(spool *s, int clear)
{
    size_t n = s->n;
    prn_feed(s->p, n);
    if (clear) s->n = 0;
    return n;
}

const char *track2(void)
{
    static char t[128];
    const char *e = getenv("STUB_MSR_TRACK2");
    size_t k = 0;
    for (; e && *e && k < sizeof t - 1; e++)
        if (*e != ';' && *e != '?') t[k++] = *e;
    t[k] = 0;
    return k ? t : NULL;
}

void put_wide(uint16_t *dst, const char *s, size_t cap)
{
    size_t i = 0;
    if (!dst) return;
    for (; s && s[i] && i + 1 < cap; i++) dst[i] = (unsigned char)s[i];
    dst[i] = 0;
}

int post(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam)
{
    static int (*pm)(intptr_t, int, intptr_t, intptr_t);
    void *d;
    if (!pm && (d = dlopen("coredll.dll", RTLD_NOW)))
        pm = (int (*)(intptr_t, int, intptr_t, intptr_t))dlsym(d, "PostMessageW");
    return pm ? pm(hwnd, msg, wparam, lparam) : 0;
}

/* an interface other than loopback is up and has an address */
int net_up(void)
{
    struct ifaddrs *a, *i;
    int up = 0;
    if (getifaddrs(&a)) return 0;
    for (i = a; i; i = i->ifa_next)
        if (i->ifa_addr && (i->ifa_addr->sa_family == AF_INET || i->ifa_addr->sa_family == AF_INET6)
            && (i->ifa_flags & IFF_UP) && (i->ifa_flags & IFF_RUNNING) && !(i->ifa_flags & IFF_LOOPBACK))
            up = 1;
    freeifaddrs(a);
    return up;
}

static void field(unsigned char *o, const char *utf8, size_t w)
{
    char b[64];
    size_t n = conv("CP949", "UTF-8", utf8, strlen(utf8), b, sizeof b);
    memcpy(o, b, n < w ? n : w);
}

/* KSNET reply to a request: card requests ("0219" STX "J?" ...) get the length prefix, status at 33,
   message 1 at 47 and the approval number at 79; the terminal check (STX "DU" ...) gets status at 27
   and message 1 at 40. The header before the status is the request's own. */
int van_reply(const unsigned char *q, int len, unsigned char *o, int ok)
{
    static unsigned seq;
    int du = len >= 27 && q[0] == 2, st = du ? 27 : 33, n = du ? 197 : 160, base = du ? 0 : 4;
    time_t now = time(NULL);
    char d[16];
    if (!du && (len < 33 || q[4] != 2)) return -1;
    memset(o, ' ', n);
    memcpy(o + base, q + base, st - base);
    o[st] = ok ? 'O' : 'X';
    strftime(d, sizeof d, "%y%m%d%H%M%S", localtime(&now));
    memcpy(o + st + 1, d, 12);
    field(o + st + 13 + !du, du ? (ok ? "인증완료" : "인증거절") : (ok ? "정상승인" : "승인거절"), 16);
    if (ok && !du) {
        snprintf(d, sizeof d, "%08u", (unsigned)((unsigned long long)now * 100 + seq++ % 100) % 100000000u);
        memcpy(o + 79, d, 8);
    }
    o[n++] = 3;
    o[n++] = '\r';
    if (!du) { snprintf(d, sizeof d, "%04d", n - 4); memcpy(o, d, 4); }
    return n;
}
