/* Stand-in for the native Gauss/GDC/SC30T library (SC30T.dll) that SPECview declares in
 * SafeNativeMethods.vb: Gaussian peak fit (fmapp), moving-average and Fourier smoothing,
 * iterative deconvolution with a slit function (GDC, Gold's ratio method) and the SC30T
 * stray-light correction with its A-matrix helpers.
 * Build (Mono loads it for DllImport("SC30T")):
 *   gcc -shared -fPIC -O2 -o libSC30T.so SC30T.c -lm
 * SC30T model: A is the stray-light matrix (row i = pixel i, column j = source wavelength j,
 * row-major), corrected = measured - alpha2 * A * measured.
 * SC30T return codes: 1 = success, negative = error, text from getSC30TErrors. */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <math.h>
#include <locale.h>

static int last_error = 1;

static const char *error_text(int code)
{
    switch (code) {
    case 1: return "no error";
    case -1: return "cannot open A-matrix file";
    case -2: return "A-matrix file: not a number or rows of different length";
    case -3: return "no A-matrix values inside the spectrometer's wavelength range";
    case -5: return "sizes of A-matrix and spectrum do not fit";
    case -6: return "alpha2 limits or step size invalid";
    case -7: return "A-matrix times spectrum is 0: alpha2 undefined";
    case -8: return "cannot write file";
    }
    return NULL;
}

/* numbers in files always with '.' */
static locale_t c_locale(void)
{
    static locale_t loc;
    if (!loc) loc = newlocale(LC_NUMERIC_MASK, "C", (locale_t)0);
    return loc;
}

/* ---------- Gauss fit ---------- */

/* y[0..n] (n = last index), peak value v at index ic; fit window il..lp. The peak part above
 * 5 % of its height (baseline = window minimum) gets a weighted fit of ln(y) = parabola,
 * ip passes (weights y^2, then fit^2). Outputs in index units: fwhm, area (above baseline),
 * subpixel centre; ie = rms residual, zp = baseline, yc = fitted peak value. 0 = ok. */
int fmapp(float *y, int n, float v, float ic, float ip, float il, float lp,
          float *fwhm, float *area, float *subpixel, float *ie, float *zp, float *yc)
{
    int lo = il < 0 ? 0 : (int)il, hi = lp > n ? n : (int)lp, c = (int)(ic + 0.5f);
    int passes = ip < 1 ? 1 : (int)ip, i, a, b, it;
    double base, h, P = 0, Q = 0, R = 0, s2;
    if (hi - lo < 2 || c < lo || c > hi) return -1;
    base = y[lo];
    for (i = lo; i <= hi; i++) if (y[i] < base) base = y[i];
    h = v - base;
    if (h <= 0) return -1;
    for (a = c; a > lo && y[a - 1] - base > 0.05 * h; a--) ;
    for (b = c; b < hi && y[b + 1] - base > 0.05 * h; b++) ;
    if (b - a < 2) return -2;
    for (it = 0; it < passes; it++) {
        double S[5] = {0}, T[3] = {0}, m[3][4], f;
        int r, k, j;
        for (i = a; i <= b; i++) {
            double x = i - c, yy = y[i] - base, w, l;
            if (yy <= 0) continue;
            w = it == 0 ? yy * yy : exp(2 * (P + Q * x + R * x * x));
            l = log(yy);
            for (k = 0; k < 5; k++) S[k] += w * pow(x, k);
            for (k = 0; k < 3; k++) T[k] += w * pow(x, k) * l;
        }
        for (r = 0; r < 3; r++) { for (k = 0; k < 3; k++) m[r][k] = S[r + k]; m[r][3] = T[r]; }
        for (r = 0; r < 3; r++) {          /* Gauss-Jordan on the 3x3 normal equations */
            if (m[r][r] == 0) return -2;
            for (j = 0; j < 3; j++) {
                if (j == r) continue;
                f = m[j][r] / m[r][r];
                for (k = r; k < 4; k++) m[j][k] -= f * m[r][k];
            }
        }
        P = m[0][3] / m[0][0]; Q = m[1][3] / m[1][1]; R = m[2][3] / m[2][2];
        if (R >= 0) return -2;
    }
    s2 = -1 / (2 * R);
    *subpixel = (float)(c - Q / (2 * R));
    *yc = (float)(exp(P - Q * Q / (4 * R)) + base);
    *fwhm = (float)(2 * sqrt(2 * log(2.0) * s2));
    *area = (float)((*yc - base) * sqrt(2 * M_PI * s2));
    *zp = (float)base;
    {
        double e = 0;
        for (i = a; i <= b; i++) {
            double d = y[i] - (base + (*yc - base) * exp(-(i - *subpixel) * (i - *subpixel) / (2 * s2)));
            e += d * d;
        }
        *ie = (float)sqrt(e / (b - a + 1));
    }
    return 0;
}

/* ---------- GDC ---------- */

/* moving average over width points (centred, shortened at the ends), in place */
int smooth_ma(float *y, int n, int width)
{
    int i, j, half = width / 2;
    float *t;
    if (n < 1) return -1;
    if (width < 1 || width > n) return -2;
    t = malloc(n * sizeof(float));
    memcpy(t, y, n * sizeof(float));
    for (i = 0; i < n; i++) {
        double s = 0; int k = 0;
        for (j = i - half; j <= i + half; j++) if (j >= 0 && j < n) { s += t[j]; k++; }
        y[i] = (float)(s / k);
    }
    free(t);
    return 0;
}

/* Fourier low pass: keeps the frequencies up to n/width (periods of width points and more);
 * the line through both end points is taken out before and put back after, in place */
int smooth_ft(float *y, int n, int width)
{
    int i, k, kc;
    double *cs, *sn, *d, *re, *im, y0, slope;
    if (n < 1) return -1;
    if (width < 1 || width > n) return -2;
    kc = n / width;
    if (kc > n / 2) kc = n / 2;
    cs = malloc(n * sizeof(double)); sn = malloc(n * sizeof(double)); d = malloc(n * sizeof(double));
    re = calloc(kc + 1, sizeof(double)); im = calloc(kc + 1, sizeof(double));
    y0 = y[0]; slope = n > 1 ? ((double)y[n - 1] - y[0]) / (n - 1) : 0;
    for (i = 0; i < n; i++) {
        cs[i] = cos(2 * M_PI * i / n); sn[i] = sin(2 * M_PI * i / n);
        d[i] = y[i] - (y0 + slope * i);
    }
    for (k = 0; k <= kc; k++)
        for (i = 0; i < n; i++) {
            int m = (int)((long long)k * i % n);
            re[k] += d[i] * cs[m]; im[k] -= d[i] * sn[m];
        }
    for (i = 0; i < n; i++) {
        double s = re[0];
        for (k = 1; k <= kc; k++) {
            int m = (int)((long long)k * i % n);
            s += (2 * k == n ? 1 : 2) * (re[k] * cs[m] - im[k] * sn[m]);
        }
        y[i] = (float)(s / n + y0 + slope * i);
    }
    free(cs); free(sn); free(d); free(re); free(im);
    return 0;
}

/* convolution with the normalised kernel h (odd length m), cut and renormalised at the ends */
static void convolve(const double *x, int n, const double *h, int m, double *out)
{
    int i, j, half = m / 2;
    for (i = 0; i < n; i++) {
        double s = 0, w = 0;
        for (j = 0; j < m; j++) {
            int p = i + half - j;
            if (p >= 0 && p < n) { s += h[j] * x[p]; w += h[j]; }
        }
        out[i] = w > 0 ? s / w : x[i];
    }
}

/* Gold's ratio deconvolution: x <- x * y / (slit * x), iterations times; data must be > 0
 * (the caller shifts its minimum to 1); slit_len odd and at most n; result in place */
int GDC(float *y, int n, float *slit, int slit_len, int iterations)
{
    int i, it;
    double *h, *x, *c, sum = 0;
    if (n < 1) return -1;
    if (slit_len < 1 || slit_len % 2 == 0 || slit_len > n) return -2;
    if (iterations < 1) return -3;
    for (i = 0; i < slit_len; i++) sum += slit[i];
    if (sum <= 0) return -2;
    for (i = 0; i < n; i++) if (!(y[i] > 0)) return -4;
    h = malloc(slit_len * sizeof(double)); x = malloc(n * sizeof(double)); c = malloc(n * sizeof(double));
    for (i = 0; i < slit_len; i++) h[i] = slit[i] / sum;
    for (i = 0; i < n; i++) x[i] = y[i];
    for (it = 0; it < iterations; it++) {
        convolve(x, n, h, slit_len, c);
        for (i = 0; i < n; i++) if (c[i] > 0) x[i] *= y[i] / c[i];
    }
    for (i = 0; i < n; i++) y[i] = (float)x[i];
    free(h); free(x); free(c);
    return 0;
}

/* ---------- SC30T: axes ---------- */

float GetWav(float pix, double p0, double p1, double p2, double p3)
{
    double x = pix;
    return (float)(p0 + p1 * x + p2 * x * x + p3 * x * x * x);
}

/* The A-matrix of A_size points spans A_start..A_end in equal steps. Gives the number of those
 * points inside lo..hi and in *k0 the first one. */
static int grid_range(float A_start, float A_end, int A_size, float lo, float hi, int *k0)
{
    double step = A_size > 1 ? ((double)A_end - A_start) / (A_size - 1) : 1;
    int a, b;
    if (A_size < 1 || step <= 0) return 0;
    a = (int)ceil((lo - A_start) / step - 1e-4);
    b = (int)floor((hi - A_start) / step + 1e-4);
    if (a < 0) a = 0;
    if (b > A_size - 1) b = A_size - 1;
    *k0 = a;
    return b >= a ? b - a + 1 : 0;
}

static float grid_point(float A_start, float A_end, int A_size, int k)
{
    return A_size > 1 ? (float)(A_start + ((double)A_end - A_start) * k / (A_size - 1)) : A_start;
}

int GetNew2D_Asize(float A_start, float A_end, int A_size, float lo, float hi)
{
    int k0;
    return grid_range(A_start, A_end, A_size, lo, hi, &k0);
}

/* writes the A grid wavelengths inside lo..hi (at most out_size), returns their number */
int getXWaveToA_(float A_start, float A_end, float lo, float hi, int A_size, float *xout, int out_size)
{
    int k0, i, cnt = grid_range(A_start, A_end, A_size, lo, hi, &k0);
    for (i = 0; i < cnt && i < out_size; i++) xout[i] = grid_point(A_start, A_end, A_size, k0 + i);
    return cnt;
}

/* linear interpolation of y(x) (x rising, n points) at the wavelengths xa; outside x the end
 * values are held */
static void resample(const float *y, const float *x, int n, const float *xa, int na, float *out)
{
    int k, i;
    for (k = 0; k < na; k++) {
        float t = xa[k];
        if (n == 1 || t <= x[0]) { out[k] = y[0]; continue; }
        for (i = 0; i < n - 1 && x[i + 1] < t; i++) ;
        if (i == n - 1) out[k] = y[n - 1];
        else out[k] = x[i + 1] != x[i] ? y[i] + (y[i + 1] - y[i]) * (t - x[i]) / (x[i + 1] - x[i]) : y[i];
    }
}

static float *poly_axis(int n, float p0, float p1, float p2, float p3)
{
    float *x = malloc((n > 0 ? n : 1) * sizeof(float));
    int i;
    for (i = 0; i < n; i++) x[i] = GetWav((float)i, p0, p1, p2, p3);
    return x;
}

/* ---------- SC30T: files ---------- */

/* Reads the A-matrix (delimiter 't' = tab). doNormA false: the file holds N rows of N values
 * on the grid A_start..A_end; doNormA true: each row starts with its wavelength, followed by
 * N values, and every column is normalised to sum 1. Rows/columns inside lo..hi (and
 * A_start..A_end) go to aout (size^2, row-major) and xout (size). */
int ReadInputFile(const char *file, int delimiter, float A_start, float A_end, int doNormA,
                  float lo, float hi, float *aout, float *xout, int *size)
{
    FILE *f;
    char *line = NULL;
    size_t cap = 0;
    float *m = NULL;
    int *idx, rows = 0, cols = 0, cnt = 0, i, j, k0, ret = 1, off = doNormA ? 1 : 0, room = 0;
    char d = (char)(delimiter & 0xFF);
    locale_t old;
    if (d == 't') d = '\t';
    *size = 0;
    f = fopen(file, "r");
    if (!f) return -1;
    old = uselocale(c_locale());
    while (getline(&line, &cap, f) != -1) {
        char *p = line, *e;
        int n = 0;
        for (;;) {
            float v;
            while (*p == d || *p == ' ' || *p == '\t' || *p == '\r' || *p == '\n') p++;
            if (!*p) break;
            v = strtof(p, &e);
            if (e == p) { ret = -2; break; }
            if (rows * cols + n >= room) m = realloc(m, (room = 2 * room + 256) * sizeof(float));
            m[rows * cols + n++] = v;
            p = e;
        }
        if (ret != 1) break;
        if (n == 0) continue;
        if (rows == 0) cols = n;
        else if (n != cols) { ret = -2; break; }
        rows++;
    }
    uselocale(old);
    free(line);
    fclose(f);
    if (ret == 1 && (rows == 0 || cols != rows + off)) ret = -2;
    if (ret != 1) { free(m); return ret; }
    idx = malloc(rows * sizeof(int));
    if (doNormA) {
        float a = A_start > lo ? A_start : lo, b = A_end < hi ? A_end : hi;
        for (j = 1; j < cols; j++) {
            double s = 0;
            for (i = 0; i < rows; i++) s += m[i * cols + j];
            if (s != 0) for (i = 0; i < rows; i++) m[i * cols + j] = (float)(m[i * cols + j] / s);
        }
        for (i = 0; i < rows; i++)
            if (m[i * cols] >= a - 1e-3f && m[i * cols] <= b + 1e-3f) { xout[cnt] = m[i * cols]; idx[cnt++] = i; }
    } else {
        cnt = grid_range(A_start, A_end, rows, lo, hi, &k0);
        for (i = 0; i < cnt; i++) { idx[i] = k0 + i; xout[i] = grid_point(A_start, A_end, rows, k0 + i); }
    }
    for (i = 0; i < cnt; i++)
        for (j = 0; j < cnt; j++) aout[i * cnt + j] = m[idx[i] * cols + off + idx[j]];
    free(idx); free(m);
    *size = cnt;
    return cnt > 0 ? 1 : -3;
}

/* writes "index<TAB>value" lines for spectrum[first..last] */
int saveOutput(const char *file, const float *spectrum, int first, int last)
{
    FILE *f = fopen(file, "w");
    locale_t old;
    int i;
    if (!f) return -8;
    old = uselocale(c_locale());
    for (i = first; i <= last; i++) fprintf(f, "%d\t%g\n", i, spectrum[i]);
    uselocale(old);
    fclose(f);
    return 1;
}

/* cuts the A-matrix (A_size points on A_start..A_end) to the part inside lo..hi, which must
 * have new_size points */
int TruncNewAToMSMRange(float lo, float hi, float A_start, float A_end, const float *a, int A_size,
                        int new_size, float *aout, float *xout)
{
    int k0, i, j, cnt = grid_range(A_start, A_end, A_size, lo, hi, &k0);
    if (cnt == 0 || cnt != new_size) return -5;
    for (i = 0; i < cnt; i++) {
        xout[i] = grid_point(A_start, A_end, A_size, k0 + i);
        for (j = 0; j < cnt; j++) aout[i * cnt + j] = a[(k0 + i) * A_size + k0 + j];
    }
    return 1;
}

/* spectrum over pixels 0..n-1 (wavelength from the polynomial) put onto the A wavelengths */
int TruncateSpecToA(const float *spectrum, int n, float p0, float p1, float p2, float p3,
                    const float *xa, int na, float *out)
{
    float *x;
    if (n < 1 || na < 1) return -5;
    x = poly_axis(n, p0, p1, p2, p3);
    resample(spectrum, x, n, xa, na, out);
    free(x);
    return 1;
}

int TruncateSpecToA_withX(const float *spectrum, const float *x, int n, const float *xa, int na, float *out)
{
    if (n < 1 || na < 1) return -5;
    resample(spectrum, x, n, xa, na, out);
    return 1;
}

/* ---------- SC30T: correction and alpha2 ---------- */

static void mat_vec(const float *a, int n, const float *v, double *out)
{
    int i, j;
    for (i = 0; i < n; i++) {
        double s = 0;
        for (j = 0; j < n; j++) s += (double)a[i * n + j] * v[j];
        out[i] = s;
    }
}

/* out = r - alpha2*A*r; setFactor scales out so that it keeps r's value at r's maximum */
static void correct(const float *r, int n, const float *a, float alpha2, float *out, int setFactor)
{
    double *av = malloc(n * sizeof(double));
    int i, k = 0;
    mat_vec(a, n, r, av);
    for (i = 0; i < n; i++) { out[i] = (float)(r[i] - alpha2 * av[i]); if (r[i] > r[k]) k = i; }
    if (setFactor && out[k] != 0) {
        double f = r[k] / out[k];
        for (i = 0; i < n; i++) out[i] = (float)(out[i] * f);
    }
    free(av);
}

/* isWave: input axis in wavelength (the callers always pass true) */
int _SC30T_Calculation_XY(const float *spectrum, const float *x, const float *xa, int n, int na,
                          const float *a, float alpha2, float *out, int isWave, int setFactor)
{
    float *r;
    (void)isWave;
    if (n < 1 || na < 1) return -5;
    r = malloc(na * sizeof(float));
    resample(spectrum, x, n, xa, na, r);
    correct(r, na, a, alpha2, out, setFactor);
    free(r);
    return 1;
}

int _SC30T_Calculation(const float *spectrum, const float *xa, int n, int na, float p0, float p1,
                       float p2, float p3, const float *a, float alpha2, float *out, int isWave, int setFactor)
{
    float *x;
    int ret;
    if (n < 1) return -5;
    x = poly_axis(n, p0, p1, p2, p3);
    ret = _SC30T_Calculation_XY(spectrum, x, xa, n, na, a, alpha2, out, isWave, setFactor);
    free(x);
    return ret;
}

/* The caller passes the spectrum buffer length, one more than the A-matrix side. Steps alpha2
 * from min to max and returns the one whose corrected spectrum comes closest to ref:
 * decision 0 = mean |difference| over the spectrum, 1 = |difference| at ref's maximum,
 * 2 = mean |difference| over ref's peaks (local maxima). Result code in getMyLastError. */
float getRightAlpha(float min_a, float max_a, float step, const float *a, int buffer_len,
                    const float *y, const float *ref, int decision)
{
    int n = buffer_len - 1, i, k, best_set = 0, top = 0;
    double *av, best = 0, best_a = 0;
    if (n < 1) { last_error = -5; return 0; }
    if (step <= 0 || max_a < min_a) { last_error = -6; return 0; }
    av = malloc(n * sizeof(double));
    mat_vec(a, n, y, av);
    for (i = 1; i < n; i++) if (ref[i] > ref[top]) top = i;
    for (k = 0; min_a + k * (double)step <= max_a + step * 1e-4; k++) {
        double al = min_a + k * (double)step, s = 0;
        int cnt = 0;
        for (i = 0; i < n; i++) {
            int use = decision == 0 || (decision == 1 && i == top) ||
                      (decision == 2 && i > 0 && i < n - 1 && ref[i] > ref[i - 1] && ref[i] >= ref[i + 1]);
            if (use) { s += fabs(y[i] - al * av[i] - ref[i]); cnt++; }
        }
        if (cnt == 0) { i = top; s = fabs(y[i] - al * av[i] - ref[i]); cnt = 1; }
        s /= cnt;
        if (!best_set || s < best) { best = s; best_a = al; best_set = 1; }
    }
    free(av);
    last_error = 1;
    return (float)best_a;
}

/* alpha2 of every pixel (buffer_len - 1 of them) so that its corrected value equals ref:
 * (y - ref) / (A*y); written as "index<TAB>alpha2" lines to file and into alpha_out */
int recalcAlpha_ToFile(const float *a, int buffer_len, const float *y, const float *ref,
                       const char *file, float *alpha_out)
{
    int n = buffer_len - 1, i;
    double *av;
    FILE *f;
    locale_t old;
    if (n < 1) return -5;
    av = malloc(n * sizeof(double));
    mat_vec(a, n, y, av);
    for (i = 0; i < n; i++) {
        if (av[i] == 0) { free(av); return -7; }
        alpha_out[i] = (float)((y[i] - ref[i]) / av[i]);
    }
    free(av);
    f = fopen(file, "w");
    if (!f) return -8;
    old = uselocale(c_locale());
    for (i = 0; i < n; i++) fprintf(f, "%d\t%g\n", i, alpha_out[i]);
    uselocale(old);
    fclose(f);
    return 1;
}

/* the caller (Mono/.NET) frees the returned string, so it is a malloc'd copy */
char *getSC30TErrors(int code)
{
    const char *t = error_text(code);
    char buf[64];
    if (t) return strdup(t);
    snprintf(buf, sizeof buf, "unknown error %d", code);
    return strdup(buf);
}

int getMyLastError(void)
{
    return last_error;
}
