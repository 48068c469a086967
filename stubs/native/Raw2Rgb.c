/* Stand-in for the vendor's Raw2Rgb.dll, a Windows DLL that cannot be had here.
   FC_Raw2Rgb demosaics a raw frame, one byte a pixel, into three bytes a pixel in B,G,R order
   (the Windows DIB order), by nearest neighbour or by averaging the neighbours of each colour.
   Returns 0, non-zero on bad arguments. */
#include <stddef.h>

enum { FC_NOT_BAYER, FC_BAYER_RG, FC_BAYER_GB, FC_BAYER_GR, FC_BAYER_BG };
enum { ARITH_NEAREST_NEIGHBER, ARITH_AVERAGE_NEIGHBER };

/* Colour of each site of a 2x2 cell, row by row, for each pattern: 0 red, 1 green, 2 blue. */
static const int cell[5][4] = { { 0 }, { 0, 1, 1, 2 }, { 1, 2, 0, 1 }, { 1, 0, 2, 1 }, { 2, 1, 1, 0 } };

static int colour(int pattern, int x, int y)
{
    return cell[pattern][(y & 1) * 2 + (x & 1)];
}

int FC_Raw2Rgb(unsigned char *rgb, const unsigned char *raw, unsigned int width, unsigned int height,
               int pattern, int arithmetic)
{
    int w = (int)width, h = (int)height;
    if (rgb == NULL || raw == NULL || w < 1 || h < 1 || pattern < FC_NOT_BAYER || pattern > FC_BAYER_BG
        || arithmetic < ARITH_NEAREST_NEIGHBER || arithmetic > ARITH_AVERAGE_NEIGHBER)
        return 1;
    if (pattern == FC_NOT_BAYER) {
        for (int i = 0; i < w * h; i++)
            rgb[3 * i] = rgb[3 * i + 1] = rgb[3 * i + 2] = raw[i];
        return 0;
    }
    if (w < 2 || h < 2)
        return 1;
    for (int y = 0; y < h; y++) {
        for (int x = 0; x < w; x++) {
            unsigned char *out = rgb + 3 * (y * w + x);
            for (int c = 0; c < 3; c++) {
                int sum = 0, count = 0;
                if (colour(pattern, x, y) == c) {
                    sum = raw[y * w + x];
                    count = 1;
                } else if (arithmetic == ARITH_NEAREST_NEIGHBER) {
                    /* Every 2x2 window of the mosaic holds all three colours. */
                    int x0 = (x & ~1) < w - 1 ? (x & ~1) : w - 2;
                    int y0 = (y & ~1) < h - 1 ? (y & ~1) : h - 2;
                    for (int i = 0; i < 4 && count == 0; i++) {
                        if (colour(pattern, x0 + (i & 1), y0 + (i >> 1)) == c) {
                            sum = raw[(y0 + (i >> 1)) * w + x0 + (i & 1)];
                            count = 1;
                        }
                    }
                } else {
                    for (int yy = y - 1; yy <= y + 1; yy++)
                        for (int xx = x - 1; xx <= x + 1; xx++)
                            if (xx >= 0 && yy >= 0 && xx < w && yy < h && colour(pattern, xx, yy) == c) {
                                sum += raw[yy * w + xx];
                                count++;
                            }
                }
                out[2 - c] = (unsigned char)((sum + count / 2) / count);
            }
        }
    }
    return 0;
}
