/* Shared helper of the native device stand-ins (not a stand-in itself): printer output to
   STUB_PRINT_FILE, the swiped card from STUB_MSR_TRACK2, window messages through coredll's
   PostMessageW, the network check and the card VAN reply. Linked into each library, not exported. */
#ifndef STUB_H
#define STUB_H
#include <stddef.h>
#include <stdint.h>

#define EXPORT __attribute__((visibility("default")))

/* Bytes as a printer receives them: EUC-KR text with ESC/POS commands. */
typedef struct { unsigned char *p; size_t n, cap; } spool;
void spool_add(spool *s, const void *b, size_t n);
void spool_str(spool *s, const char *utf8);   /* a string from Mono (UTF-8), stored as EUC-KR */
size_t spool_print(spool *s, int clear);      /* prints it; returns the byte count */

void prn_feed(const unsigned char *b, size_t n); /* text lines (as UTF-8) to STUB_PRINT_FILE */
void prn_barcode(const unsigned char *b, size_t n);
int prn_bitmap(const char *path);             /* 0 when the file is not there */
char *win_path(const char *path);             /* "\Sign.bmp" -> "/Sign.bmp", malloc'd */

const char *track2(void);                     /* STUB_MSR_TRACK2 without ';' '?', or NULL */
void put_wide(uint16_t *dst, const char *s, size_t cap);
int post(intptr_t hwnd, int msg, intptr_t wparam, intptr_t lparam);
int net_up(void);
int van_reply(const unsigned char *req, int len, unsigned char *out, int approve);
#endif
