/* Stand-in for the vendor's DrawUtil.dll, a Windows renderer that cannot be had here. It keeps
   the window, size and depth of each draw handle and draws nothing on screen; where the
   environment variable DRAWUTIL_DIR is set, FD_DrawImage writes each frame to
   DRAWUTIL_DIR/<window handle>.pgm (8 bits a pixel) or .ppm (24 bits, given in B,G,R order), so
   what reaches the screen can be checked. Handles are small numbers, within 32 bits. */
#include <stdio.h>
#include <stdlib.h>

#define MAX_DRAW 64

static struct {
    int used;
    unsigned int hwnd;
    int width, height, bits;
} draws[MAX_DRAW];

int FD_CreateDraw(unsigned int hWnd, int width, int height, int bits, unsigned char topToDown,
                  unsigned char dwordAligned)
{
    (void)topToDown;
    (void)dwordAligned;
    if (width < 1 || height < 1 || (bits != 8 && bits != 24))
        return 0;
    for (int i = 0; i < MAX_DRAW; i++) {
        if (!draws[i].used) {
            draws[i].used = 1;
            draws[i].hwnd = hWnd;
            draws[i].width = width;
            draws[i].height = height;
            draws[i].bits = bits;
            return i + 1;
        }
    }
    return 0;
}

void FD_ReleaseDraw(unsigned int hDraw)
{
    if (hDraw >= 1 && hDraw <= MAX_DRAW)
        draws[hDraw - 1].used = 0;
}

void FD_DrawImage(unsigned int hDraw, const unsigned char *bits, int size, int left, int top,
                  int playWidth, int playHeight)
{
    (void)left;
    (void)top;
    (void)playWidth;
    (void)playHeight;
    if (hDraw < 1 || hDraw > MAX_DRAW || !draws[hDraw - 1].used || bits == NULL)
        return;
    int w = draws[hDraw - 1].width, h = draws[hDraw - 1].height, depth = draws[hDraw - 1].bits / 8;
    const char *dir = getenv("DRAWUTIL_DIR");
    if (size < w * h * depth || dir == NULL)
        return;
    char tmp[4096], name[4096];
    snprintf(tmp, sizeof tmp, "%s/%u.tmp", dir, draws[hDraw - 1].hwnd);
    snprintf(name, sizeof name, "%s/%u.%s", dir, draws[hDraw - 1].hwnd, depth == 1 ? "pgm" : "ppm");
    FILE *f = fopen(tmp, "wb");
    if (f == NULL)
        return;
    fprintf(f, "P%d\n%d %d\n255\n", depth == 1 ? 5 : 6, w, h);
    for (int i = 0; i < w * h; i++) {
        if (depth == 1)
            fputc(bits[i], f);
        else {
            fputc(bits[3 * i + 2], f);
            fputc(bits[3 * i + 1], f);
            fputc(bits[3 * i], f);
        }
    }
    fclose(f);
    rename(tmp, name);
}
