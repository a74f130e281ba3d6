/* Stand-in for the three functions of the Windows shlwapi.dll that ColorConversion.vb declares.
 * Colours are COLORREF values (red in the low byte); hue, luminance and saturation run from
 * 0 to 240, as the callers' comments say. Built as libshlwapi.so beside the program. */

#define HLSMAX 240
#define RGBMAX 255

static int hue_to_channel(int m1, int m2, int hue)
{
    if (hue < 0) hue += HLSMAX;
    if (hue > HLSMAX) hue -= HLSMAX;
    if (hue < HLSMAX / 6) return m1 + ((m2 - m1) * hue + HLSMAX / 12) / (HLSMAX / 6);
    if (hue < HLSMAX / 2) return m2;
    if (hue < HLSMAX * 2 / 3) return m1 + ((m2 - m1) * (HLSMAX * 2 / 3 - hue) + HLSMAX / 12) / (HLSMAX / 6);
    return m1;
}

int ColorHLSToRGB(int hue, int lum, int sat)
{
    int r, g, b, m1, m2;
    if (sat == 0) {
        r = g = b = lum * RGBMAX / HLSMAX;
    } else {
        if (lum <= HLSMAX / 2)
            m2 = (lum * (HLSMAX + sat) + HLSMAX / 2) / HLSMAX;
        else
            m2 = lum + sat - (lum * sat + HLSMAX / 2) / HLSMAX;
        m1 = 2 * lum - m2;
        r = (hue_to_channel(m1, m2, hue + HLSMAX / 3) * RGBMAX + HLSMAX / 2) / HLSMAX;
        g = (hue_to_channel(m1, m2, hue) * RGBMAX + HLSMAX / 2) / HLSMAX;
        b = (hue_to_channel(m1, m2, hue - HLSMAX / 3) * RGBMAX + HLSMAX / 2) / HLSMAX;
    }
    if (r > RGBMAX) r = RGBMAX;
    if (g > RGBMAX) g = RGBMAX;
    if (b > RGBMAX) b = RGBMAX;
    return r | (g << 8) | (b << 16);
}

void ColorRGBToHLS(int rgb, int *hue, int *lum, int *sat)
{
    int r = rgb & 0xFF, g = (rgb >> 8) & 0xFF, b = (rgb >> 16) & 0xFF;
    int max = r > g ? (r > b ? r : b) : (g > b ? g : b);
    int min = r < g ? (r < b ? r : b) : (g < b ? g : b);
    int sum = max + min, diff = max - min, h, rd, gd, bd;

    *lum = (sum * HLSMAX + RGBMAX) / (2 * RGBMAX);
    if (diff == 0) {
        /* A grey has no hue; Windows answers 160, as for blue. */
        *sat = 0;
        *hue = HLSMAX * 2 / 3;
        return;
    }
    if (*lum <= HLSMAX / 2)
        *sat = (diff * HLSMAX + sum / 2) / sum;
    else
        *sat = (diff * HLSMAX + (2 * RGBMAX - sum) / 2) / (2 * RGBMAX - sum);

    /* Each channel's distance from the largest is rounded on its own, as Windows does. */
    rd = ((max - r) * (HLSMAX / 6) + diff / 2) / diff;
    gd = ((max - g) * (HLSMAX / 6) + diff / 2) / diff;
    bd = ((max - b) * (HLSMAX / 6) + diff / 2) / diff;
    if (r == max)
        h = bd - gd;
    else if (g == max)
        h = HLSMAX / 3 + rd - bd;
    else
        h = HLSMAX * 2 / 3 + gd - rd;
    if (h < 0) h += HLSMAX;
    if (h > HLSMAX) h -= HLSMAX;
    *hue = h;
}

int GetRValue(int rgb)
{
    return rgb & 0xFF;
}
