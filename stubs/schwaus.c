/* Stand-in for schwaus.dll, the adjustment library of the gravity network (_SWEINI@44, _SWEAVA@56, _SWERES@24,
   _SWELOE@60, _SWEEDU@44, _SWEANA@76, exported as SWEINI ... SWEANA), written from its caller's contract:
   an iterated weighted least-squares adjustment. Unknowns (0-based here, 1-based in VB): S point gravities,
   N levels, M scale deviations s, D drift coefficients. One observation l of weight p is modelled as
   f = (g - level - P(dt)) / (1 + s) with P(dt) = c1 dt + c2 dt^2 + ...; its residual is v = f - l.
   The normal equations live in xmn as a packed lower triangle of m+2 rows (row i, column j<=i at i(i+1)/2+j),
   the right-hand side in usa; the datum restrictions of a free network take the rows m and m+1.
   All arguments are by reference; only scalar state is kept between calls.
   Error codes: SWEINI 1 flag, 2 counts, 3 more than 300 unknowns, 4 xmn too small;
   SWEAVA/SWEEDU/SWEANA 1-4 index of point/level/scale/drift out of range, 5 weight <= 0, 6 not initialised;
   SWERES 1 no restriction point, 2 its index out of range; SWELOE 1 singular at unknown *paramindex, 2 not initialised. */
#include <math.h>

#define TOL 1e-10                   /* relative pivot tolerance */
#define MAXU 300

static int S, N, M, D, m, nobs, nres;
static double lpl;                  /* sum of p (l - f)^2 */

static long ix(int i, int j) { return i >= j ? (long)i * (i + 1) / 2 + j : (long)j * (j + 1) / 2 + i; }

/* Design row of one observation at the values u: k[] = unknowns, a[] = df/dx; returns the count, or -error. */
static int row(int iS, int iN, int iM, int iD, int iF, double soll, double dt, const double *u,
               int *k, double *a, double *f, double *drift)
{
    int n = 0, j;
    double g, lev, s, P = 0, t = 1, q;
    if (!m) return -6;
    if (iS < 0 || iS > S) return -1;
    if (iN < 0 || iN > N) return -2;
    if (iM < 0 || iM > M) return -3;
    if (iF < 0 || (iF > 0 && (iD < 1 || iD + iF - 1 > D))) return -4;
    g = iS ? u[iS - 1] : soll;
    lev = iN ? u[S + iN - 1] : 0;
    s = iM ? u[S + N + iM - 1] : 0;
    q = 1 / (1 + s);
    if (iS) k[n] = iS - 1, a[n++] = q;
    if (iN) k[n] = S + iN - 1, a[n++] = -q;
    for (j = 1; j <= iF; j++) {
        t *= dt;
        k[n] = S + N + M + iD + j - 2;
        P += u[k[n]] * t;
        a[n++] = -t * q;
    }
    if (iM) k[n] = S + N + iM - 1, a[n++] = -(g - lev - P) * q * q;
    *f = (g - lev - P) * q;
    *drift = P;
    return n;
}

void SWEINI(int *inikennung, int *anzS, int *anzN, int *anzM, int *anzD, int *maxX,
            int *ksu, double *usn, double *usa, double *xmn, int *fehlerkennung)
{
    long i, nx;
    int mm = *anzS + *anzN + *anzM + *anzD;
    (void)ksu;
    m = 0;
    if (*inikennung < 0 || *inikennung > 2) { *fehlerkennung = 1; return; }
    if (*anzS < 0 || *anzN < 0 || *anzM < 0 || *anzD < 0 || mm < 1) { *fehlerkennung = 2; return; }
    if (mm > MAXU) { *fehlerkennung = 3; return; }
    nx = (long)(mm + 2) * (mm + 3) / 2;
    if (*maxX < nx) { *fehlerkennung = 4; return; }
    S = *anzS, N = *anzN, M = *anzM, D = *anzD, m = mm;
    nobs = nres = 0, lpl = 0;
    for (i = 0; i < nx; i++) xmn[i] = 0;
    for (i = 0; i < m; i++) {
        usa[i] = 0;
        if (*inikennung < 2) usn[i] = 0;
    }
    *fehlerkennung = 0;
}

void SWEAVA(int *indS, int *indN, int *indM, int *indD, int *indF, double *soll, double *deltazeit, double *beob,
            double *gewicht, int *ksu, double *usn, double *usa, double *xmn, int *fehlerkennung)
{
    int k[MAXU + 3], n, i, j;
    double a[MAXU + 3], f, P, w, p = *gewicht;
    (void)ksu;
    n = row(*indS, *indN, *indM, *indD, *indF, *soll, *deltazeit, usn, k, a, &f, &P);
    if (n < 0) { *fehlerkennung = -n; return; }
    if (!(p > 0)) { *fehlerkennung = 5; return; }
    w = *beob - f;
    for (i = 0; i < n; i++) {
        usa[k[i]] += p * a[i] * w;
        for (j = 0; j < n; j++)
            if (k[j] <= k[i]) xmn[ix(k[i], k[j])] += p * a[i] * a[j];
    }
    lpl += p * w * w;
    nobs++;
    *fehlerkennung = 0;
}

/* Datum of a free network on the increments of the anzK points kkf: sum dg = 0 and, with a scale unknown,
   sum (g - mean g) dg = 0. Each restriction row c is scaled to the size of the points' normal equations and
   also added as c'c to the normal matrix: with c dx = 0 this leaves the solution and its cofactors unchanged,
   but keeps the matrix regular, so SWELOE can eliminate in unknown order. */
void SWERES(int *anzK, double *usn, int *kkf, double *fki, double *xmn, int *fehlerkennung)
{
    int i, j, r, K = *anzK;
    double gm = 0, dn = 0, ss, al, *c;
    (void)fki;
    nres = 0;
    if (!m || K < 1) { *fehlerkennung = 1; return; }
    for (i = 0; i < K; i++) {
        if (kkf[i] < 1 || kkf[i] > S) { *fehlerkennung = 2; return; }
        gm += usn[kkf[i] - 1] / K, dn += xmn[ix(kkf[i] - 1, kkf[i] - 1)];
    }
    for (r = 0; r < (M > 0 ? 2 : 1); r++) {
        c = xmn + ix(m + r, 0);
        ss = 0;
        for (i = 0; i < K; i++) ss += r ? pow(usn[kkf[i] - 1] - gm, 2) : 1;
        al = ss > 0 && dn > 0 ? sqrt(dn / ss) : 1;
        for (i = 0; i < K; i++) c[kkf[i] - 1] += al * (r ? usn[kkf[i] - 1] - gm : 1);
        for (i = 0; i < m; i++)
            if (c[i] != 0)
                for (j = 0; j <= i; j++) xmn[ix(i, j)] += c[i] * c[j];
        nres++;
    }
    *fehlerkennung = 0;
}

/* Solves by sweeping the (bordered) system in unknown order; the sweep turns the matrix into -inverse, the
   right-hand side into the solution and l'Pl into l'Pl - n'dx. An unknown fails when its pivot falls below
   TOL times its diagonal; a datum restriction's pivot is -1 when it removes a defect. */
void SWELOE(int *anzU, int *anzR, int *anzV, double *xmn, double *usw, double *uss, double *usn, double *usa,
            double *ush, int *ksh, int *ksu, double *summepvv, double *m0, int *fehlerkennung, int *paramindex)
{
    int nt = m + nres, i, j, k, f;
    double c = lpl, d, bk;
    (void)ksh, (void)ksu;
    *paramindex = 0;
    if (!m) { *fehlerkennung = 2; return; }
    for (i = 0; i < nt; i++) ush[i] = i < m ? usa[i] : 0;
    for (i = 0; i < m; i++) uss[i] = xmn[ix(i, i)];
    for (k = 0; k < nt; k++) {
        d = xmn[ix(k, k)];
        if (k < m ? !(d > TOL * uss[k]) : !(fabs(d) > TOL)) { *fehlerkennung = 1, *paramindex = k + 1; return; }
        bk = ush[k];
        for (i = 0; i < nt; i++) {
            double aik = xmn[ix(i, k)];
            if (i == k) continue;
            for (j = 0; j <= i; j++)
                if (j != k) xmn[ix(i, j)] -= aik * xmn[ix(j, k)] / d;
            ush[i] -= aik * bk / d;
        }
        for (i = 0; i < nt; i++)
            if (i != k) xmn[ix(i, k)] /= d;
        xmn[ix(k, k)] = -1 / d;
        c -= bk * bk / d;
        ush[k] = bk / d;
    }
    f = nobs - m + nres;
    if (c < 0) c = 0;
    *summepvv = c;
    *m0 = f > 0 ? sqrt(c / f) : 0;
    for (i = 0; i < m * (m + 1) / 2; i++) xmn[i] = -xmn[i];          /* Qxx */
    for (i = 0; i < m; i++) {
        usw[i] = ush[i];
        usn[i] += ush[i];
        uss[i] = *m0 * sqrt(fmax(xmn[ix(i, i)], 0));
    }
    *anzU = m, *anzR = nres, *anzV = nobs;
    *fehlerkennung = 0;
}

void SWEEDU(int *indS, int *indN, int *indM, int *indD, int *indF, double *soll, double *deltazeit,
            double *usn, double *usw, double *eini, int *fehlerkennung)
{
    int k[MAXU + 3], n, i;
    double a[MAXU + 3], f, P, e = 0;
    n = row(*indS, *indN, *indM, *indD, *indF, *soll, *deltazeit, usn, k, a, &f, &P);
    if (n < 0) { *fehlerkennung = -n; return; }
    for (i = 0; i < n; i++) e += a[i] * usw[k[i]];
    *eini = e;
    *fehlerkennung = 0;
}

void SWEANA(int *indS, int *indN, int *indM, int *indD, int *indF, double *soll, double *deltazeit, double *beob,
            double *gewicht, int *ksu, double *usn, double *xmn, double *drift, double *veri, double *ri,
            double *wnvi, double *gfli, double *eisi, int *fehlerkennung)
{
    int k[MAXU + 3], n, i, j;
    double a[MAXU + 3], f, v, qvv, r, aqa = 0, p = *gewicht;
    (void)ksu;
    n = row(*indS, *indN, *indM, *indD, *indF, *soll, *deltazeit, usn, k, a, &f, drift);
    if (n < 0) { *fehlerkennung = -n; return; }
    if (!(p > 0)) { *fehlerkennung = 5; return; }
    for (i = 0; i < n; i++)
        for (j = 0; j < n; j++) aqa += a[i] * a[j] * xmn[ix(k[i], k[j])];
    v = f - *beob;
    qvv = 1 / p - aqa;
    r = p * qvv;
    *veri = v;
    *ri = r;
    *wnvi = qvv > 0 ? fabs(v) / sqrt(qvv) : 0;
    *gfli = r > 1e-10 ? -v / r : 0;
    *eisi = (1 - r) * *gfli;
    *fehlerkennung = 0;
}
