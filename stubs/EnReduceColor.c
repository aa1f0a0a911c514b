/* Stand-in for EnReduceColor.dll, the Windows colour-reduction library that the wallpaper tab
 * calls (basEnReduceColor.vb). Only the two functions ucPicture calls, as it calls them:
 *   rdcCheckOS2BMP(src)  1 when src is an OS/2 bitmap (12-byte header), 0 for a Windows bitmap,
 *                        -1 when it can't be read; ucPicture hands this on as the mode.
 *   rdcReduceColorBmp(src, dstOS2, dstWin, colours, mode)
 *                        reads the 24- or 32-bit bitmap src, reduces it by median cut to at most
 *                        `colours` colours (2..256), each the mean of the pixels it stands for,
 *                        and writes it as an 8-bit OS/2 bitmap (the file sent to the unit) and as
 *                        an 8-bit Windows bitmap (the preview), each with a full 256-entry palette.
 *                        0 on success, -1 when src can't be read, -2 when a file can't be written.
 * Built as libEnReduceColor.so, which Mono finds for "EnReduceColor.dll". */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

static unsigned rd16(const unsigned char *p) { return p[0] | p[1] << 8; }
static unsigned rd32(const unsigned char *p) { return rd16(p) | rd16(p + 2) << 16; }
static void wr16(unsigned char *p, unsigned v) { p[0] = v; p[1] = v >> 8; }
static void wr32(unsigned char *p, unsigned v) { wr16(p, v); wr16(p + 2, v >> 16); }

static unsigned char *load(const char *name, long *size)
{
    FILE *f = fopen(name, "rb");
    unsigned char *data;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *size = ftell(f);
    fseek(f, 0, SEEK_SET);
    data = malloc(*size > 0 ? *size : 1);
    if (fread(data, 1, *size, f) != (size_t)*size) { free(data); data = NULL; }
    fclose(f);
    if (data && (*size < 26 || data[0] != 'B' || data[1] != 'M')) { free(data); data = NULL; }
    return data;
}

short rdcCheckOS2BMP(const char *src)
{
    long size;
    unsigned char *data = load(src, &size);
    short ret;
    if (!data) return -1;
    ret = rd32(data + 14) == 12 ? 1 : 0;
    free(data);
    return ret;
}

/* a box of 5-bit-per-channel colours, in the histogram's index order */
typedef struct { int lo[3], hi[3]; long count; } box_t;

static long box_count(const long *hist, box_t *b)
{
    long n = 0;
    for (int r = b->lo[0]; r <= b->hi[0]; r++)
        for (int g = b->lo[1]; g <= b->hi[1]; g++)
            for (int bl = b->lo[2]; bl <= b->hi[2]; bl++)
                n += hist[r << 10 | g << 5 | bl];
    return b->count = n;
}

/* shrinks the box to the colours it holds */
static void box_fit(const long *hist, box_t *b)
{
    int lo[3] = {31, 31, 31}, hi[3] = {0, 0, 0};
    for (int r = b->lo[0]; r <= b->hi[0]; r++)
        for (int g = b->lo[1]; g <= b->hi[1]; g++)
            for (int bl = b->lo[2]; bl <= b->hi[2]; bl++)
                if (hist[r << 10 | g << 5 | bl]) {
                    int c[3] = {r, g, bl};
                    for (int k = 0; k < 3; k++) {
                        if (c[k] < lo[k]) lo[k] = c[k];
                        if (c[k] > hi[k]) hi[k] = c[k];
                    }
                }
    memcpy(b->lo, lo, sizeof lo);
    memcpy(b->hi, hi, sizeof hi);
}

static int write_bmp(const char *name, int os2, int w, int h, const unsigned char pal[][3], int ncol, const unsigned char *idx)
{
    int hdr = os2 ? 12 : 40, entry = os2 ? 3 : 4, stride = (w + 3) & ~3;
    long palsize = (long)entry * 256, bits = 14 + hdr + palsize, total = bits + (long)stride * h;
    unsigned char *out = calloc(total, 1);
    FILE *f;
    out[0] = 'B'; out[1] = 'M';
    wr32(out + 2, total);
    wr32(out + 10, bits);
    wr32(out + 14, hdr);
    if (os2) {
        wr16(out + 18, w); wr16(out + 20, h); wr16(out + 22, 1); wr16(out + 24, 8);
    } else {
        wr32(out + 18, w); wr32(out + 22, h); wr16(out + 26, 1); wr16(out + 28, 8);
        wr32(out + 34, (unsigned)stride * h); wr32(out + 38, 2835); wr32(out + 42, 2835);
        wr32(out + 46, 256); wr32(out + 50, ncol);
    }
    for (int i = 0; i < ncol; i++) {
        unsigned char *p = out + 14 + hdr + i * entry;
        p[0] = pal[i][2]; p[1] = pal[i][1]; p[2] = pal[i][0];
    }
    for (int y = 0; y < h; y++)
        memcpy(out + bits + (long)(h - 1 - y) * stride, idx + (long)y * w, w);
    f = fopen(name, "wb");
    if (!f) { free(out); return -2; }
    int ok = fwrite(out, 1, total, f) == (size_t)total;
    ok = (fclose(f) == 0) && ok;
    free(out);
    return ok ? 0 : -2;
}

short rdcReduceColorBmp(const char *src, const char *dstOS2, const char *dstWin, short colours, short mode)
{
    long size;
    unsigned char *data = load(src, &size);
    int w, h, bpp, topdown = 0, stride;
    long off, *hist;
    double (*sums)[3];
    unsigned char (*pal)[3], *idx, *rgb;
    unsigned short *map;
    box_t boxes[256];
    int nbox = 1, ret;

    (void)mode; /* the output is the same whichever bitmap kind came in */
    if (!data) return -1;
    off = rd32(data + 10);
    if (rd32(data + 14) == 12) {
        w = rd16(data + 18); h = rd16(data + 20); bpp = rd16(data + 24);
    } else {
        int hh;
        w = (int)rd32(data + 18); hh = (int)rd32(data + 22); bpp = rd16(data + 28);
        if (hh < 0) { topdown = 1; hh = -hh; }
        h = hh;
    }
    stride = ((w * bpp + 31) / 32) * 4;
    if ((bpp != 24 && bpp != 32) || w <= 0 || h <= 0 || off + (long)stride * h > size) { free(data); return -1; }
    if (colours < 2) colours = 2;
    if (colours > 256) colours = 256;

    rgb = malloc((size_t)w * h * 3);
    hist = calloc(32768, sizeof *hist);
    sums = calloc(32768, sizeof *sums);
    for (int y = 0; y < h; y++) {
        const unsigned char *row = data + off + (long)(topdown ? y : h - 1 - y) * stride;
        for (int x = 0; x < w; x++) {
            unsigned char *p = rgb + ((long)y * w + x) * 3;
            const unsigned char *s = row + x * (bpp / 8);
            p[0] = s[2]; p[1] = s[1]; p[2] = s[0];
            int bin = (p[0] >> 3) << 10 | (p[1] >> 3) << 5 | p[2] >> 3;
            hist[bin]++;
            for (int k = 0; k < 3; k++) sums[bin][k] += p[k];
        }
    }
    free(data);

    /* median cut: split the box with the widest channel at its median until there are enough */
    boxes[0] = (box_t){{0, 0, 0}, {31, 31, 31}, 0};
    box_fit(hist, &boxes[0]);
    box_count(hist, &boxes[0]);
    while (nbox < colours) {
        int best = -1, bestw = 0, ch = 0;
        for (int i = 0; i < nbox; i++)
            for (int k = 0; k < 3; k++)
                if (boxes[i].hi[k] - boxes[i].lo[k] > bestw) { bestw = boxes[i].hi[k] - boxes[i].lo[k]; best = i; ch = k; }
        if (best < 0) break;
        box_t a = boxes[best], b;
        long half = a.count / 2, acc = 0;
        int cut = a.lo[ch];
        for (int v = a.lo[ch]; v < a.hi[ch]; v++) {
            box_t slice = a;
            slice.lo[ch] = slice.hi[ch] = v;
            acc += box_count(hist, &slice);
            cut = v;
            if (acc >= half) break;
        }
        b = a;
        a.hi[ch] = cut;
        b.lo[ch] = cut + 1;
        box_fit(hist, &a); box_count(hist, &a);
        box_fit(hist, &b); box_count(hist, &b);
        boxes[best] = a;
        boxes[nbox++] = b;
    }

    /* each box's colour is the mean of its pixels */
    pal = calloc(256, sizeof *pal);
    map = calloc(32768, sizeof *map);
    for (int i = 0; i < nbox; i++) {
        double sum[3] = {0, 0, 0};
        long n = 0;
        for (int r = boxes[i].lo[0]; r <= boxes[i].hi[0]; r++)
            for (int g = boxes[i].lo[1]; g <= boxes[i].hi[1]; g++)
                for (int bl = boxes[i].lo[2]; bl <= boxes[i].hi[2]; bl++) {
                    int c = r << 10 | g << 5 | bl;
                    map[c] = i;
                    for (int k = 0; k < 3; k++) sum[k] += sums[c][k];
                    n += hist[c];
                }
        for (int k = 0; k < 3; k++) pal[i][k] = n ? (unsigned char)(sum[k] / n + 0.5) : 0;
    }
    idx = malloc((size_t)w * h);
    for (long i = 0; i < (long)w * h; i++) {
        unsigned char *p = rgb + i * 3;
        idx[i] = map[(p[0] >> 3) << 10 | (p[1] >> 3) << 5 | p[2] >> 3];
    }
    ret = write_bmp(dstOS2, 1, w, h, (const unsigned char (*)[3])pal, nbox, idx);
    if (ret == 0) ret = write_bmp(dstWin, 0, w, h, (const unsigned char (*)[3])pal, nbox, idx);
    free(rgb); free(hist); free(sums); free(pal); free(map); free(idx);
    return ret;
}
