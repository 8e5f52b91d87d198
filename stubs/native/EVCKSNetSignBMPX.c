/* Stand-in for EVCKSNetSignBMPX.dll (KSNET_SIGN_MAKE2, FrmCard.4.vb), which turns the signature
   bitmap into the text sent to the card VAN. Here: the picture scaled to 128x64, one bit a pixel
   (set = dark), rows top down, as 2048 hex digits with a NUL after them in bmpchange (the caller's
   buffer holds 3001 bytes). Returns the length, or 0 when the file is not an uncompressed BMP. */
#include "stub.h"
#include <stdio.h>
#include <stdlib.h>
#include <strings.h>

static unsigned u32(const unsigned char *p) { return p[0] | p[1] << 8 | p[2] << 16 | (unsigned)p[3] << 24; }

EXPORT int KSNET_SIGN_MAKE2(const char *bmpPath, char *bmpchange)
{
    char name[264], *p;
    size_t k = 0, row;
    long n = 0;
    int w, h, bpp, top, x, y, ok;
    unsigned off, pal;
    unsigned char *b;
    FILE *f;
    /* the path is a byte array without a NUL: it ends at a non-text byte or after ".bmp" */
    while (k < 260 && bmpPath[k] >= 0x20 && bmpPath[k] < 0x7f && !(k >= 4 && !strncasecmp(name + k - 4, ".bmp", 4)))
        name[k] = bmpPath[k], k++;
    name[k] = 0;
    p = win_path(name);
    f = fopen(p, "rb");
    free(p);
    if (!f) return 0;
    if (fseek(f, 0, SEEK_END) == 0) n = ftell(f);
    rewind(f);
    b = malloc(n > 54 ? n : 54);
    ok = n > 54 && fread(b, 1, n, f) == (size_t)n && b[0] == 'B' && b[1] == 'M';
    fclose(f);
    w = (int)u32(b + 18), h = (int)u32(b + 22), bpp = b[28] | b[29] << 8;
    off = u32(b + 10), pal = 14 + u32(b + 14);
    if ((top = h < 0)) h = -h;
    row = ((size_t)w * bpp + 31) / 32 * 4;
    ok = ok && w > 0 && h > 0 && (bpp == 1 || bpp == 4 || bpp == 8 || bpp == 24 || bpp == 32)
         && (u32(b + 30) == 0 || u32(b + 30) == 3) && off + row * h <= (size_t)n
         && (bpp > 8 || pal + (4u << bpp) <= (size_t)n);
    for (y = 0; ok && y < 64; y++)
        for (x = 0; x < 128; x += 8) {
            int bit, byte = 0;
            for (bit = 0; bit < 8; bit++) {
                int sx = (x + bit) * w / 128, sy = y * h / 64;
                const unsigned char *q = b + off + (top ? sy : h - 1 - sy) * row, *c;
                if (bpp >= 24) c = q + sx * (bpp / 8);
                else c = b + pal + 4 * (q[sx * bpp / 8] >> (8 - bpp - sx * bpp % 8) & ((1 << bpp) - 1));
                if (c[0] + c[1] + c[2] < 384) byte |= 0x80 >> bit;
            }
            sprintf(bmpchange + (y * 16 + x / 8) * 2, "%02X", byte);
        }
    free(b);
    return ok ? 2048 : 0;
}
