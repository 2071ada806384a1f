/* Stand-in: the earth-tide computation behind the stand-ins for Gezeiten.dll, ETGTAB and ETERNA.
   Longman (1959): lunar (degree 2 and 3) and solar (degree 2) vertical tidal acceleration from mean
   orbital elements of date, times the solid-earth amplitude factor 1.16. */
#include <math.h>
#include <ctype.h>
#include "tide.h"

#define RAD (M_PI / 180.0)

static const double GM_MOON = 4.902800e12, GM_SUN = 1.32712440e20; /* m^3/s^2 */
static const double C_MOON = 3.84402e8, C_SUN = 1.495978707e11;    /* mean distances, m */
static const double E_MOON = 0.054900489, M_RATIO = 0.074804;       /* eccentricity; n(sun)/n(moon) */
static const double I_MOON = 5.145396 * RAD;                        /* orbit inclination to ecliptic */
static const double A_EARTH = 6378137.0, DELTA = 1.16;

/* days from 2000-01-01 to the given date (proleptic Gregorian) */
static long days_2000(int y, int m, int d)
{
    long era, yoe, doy;
    y -= m <= 2;
    era = (y >= 0 ? y : y - 399) / 400;
    yoe = y - era * 400;
    doy = (153 * (m + (m > 2 ? -3 : 9)) + 2) / 5 + d - 1;
    return era * 146097 + yoe * 365 + yoe / 4 - yoe / 100 + doy - 719468 - 10957;
}

int tide_days_in_month(int year, int month)
{
    static const int n[] = { 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31 };
    if (month < 1 || month > 12) return 0;
    return n[month - 1] + (month == 2 && year % 4 == 0 && (year % 100 != 0 || year % 400 == 0));
}

double tide_gravity(double lat, double lon, double height, int year, int month, int day, double hours)
{
    double T = (days_2000(year, month, day) + hours / 24.0 - 0.5) / 36525.0; /* centuries from J2000 */
    double s = (218.3164477 + 481267.88123421 * T) * RAD;                   /* moon mean longitude */
    double p = (83.3532465 + 4069.0137287 * T - 0.01032 * T * T) * RAD;     /* lunar perigee */
    double h = (280.46646 + 36000.76983 * T + 0.0003032 * T * T) * RAD;     /* sun mean longitude */
    double N = (125.0445479 - 1934.1362891 * T + 0.0020754 * T * T) * RAD;  /* lunar ascending node */
    double p1 = (282.93735 + 1.71946 * T + 0.00046 * T * T) * RAD;          /* solar perigee */
    double e1 = 0.016708634 - 0.000042037 * T;
    double w = (23.439291 - 0.0130042 * T) * RAD;                           /* obliquity */
    double e = E_MOON, m = M_RATIO;
    double phi = lat * RAD, t = (15.0 * (hours - 12.0) + lon) * RAD;       /* hour angle of mean sun */

    /* inclination I of the lunar orbit to the equator, right ascension nu of their intersection A,
       arc alpha from A to the node along the orbit */
    double cosI = cos(w) * cos(I_MOON) - sin(w) * sin(I_MOON) * cos(N);
    double sinI = sqrt(1.0 - cosI * cosI);
    double nu = asin(sin(I_MOON) * sin(N) / sinI);
    double alpha = atan2(sin(w) * sin(N) / sinI, cos(N) * cos(nu) + sin(N) * sin(nu) * cos(w));
    double chi = t + h - nu, chi1 = t + h;
    double l = s - (N - alpha) + 2 * e * sin(s - p) + 1.25 * e * e * sin(2 * (s - p))
               + 3.75 * m * e * sin(s - 2 * h + p) + 1.375 * m * m * sin(2 * (s - h));
    double l1 = h + 2 * e1 * sin(h - p1);                                   /* sun ecliptic longitude */

    double ci2 = (1 + cosI) / 2, si2 = (1 - cosI) / 2;                      /* cos^2(I/2), sin^2(I/2) */
    double cw2 = (1 + cos(w)) / 2, sw2 = (1 - cos(w)) / 2;
    double cm = sin(phi) * sinI * sin(l) + cos(phi) * (ci2 * cos(l - chi) + si2 * cos(l + chi));
    double cs = sin(phi) * sin(w) * sin(l1) + cos(phi) * (cw2 * cos(l1 - chi1) + sw2 * cos(l1 + chi1));

    double a1 = 1.0 / (C_MOON * (1 - e * e)), a2 = 1.0 / (C_SUN * (1 - e1 * e1));
    double dm = 1.0 / (1.0 / C_MOON + a1 * e * cos(s - p) + a1 * e * e * cos(2 * (s - p))
                       + 1.875 * a1 * m * e * cos(s - 2 * h + p) + a1 * m * m * cos(2 * (s - h)));
    double ds = 1.0 / (1.0 / C_SUN + a2 * e1 * cos(h - p1));
    double r = A_EARTH / sqrt(1.0 + 0.006738 * sin(phi) * sin(phi)) + height;

    /* upward acceleration towards moon and sun, m/s^2 */
    double gm = GM_MOON * r / pow(dm, 3) * (3 * cm * cm - 1)
                + 1.5 * GM_MOON * r * r / pow(dm, 4) * (5 * cm * cm * cm - 3 * cm);
    double gs = GM_SUN * r / pow(ds, 3) * (3 * cs * cs - 1);

    return -DELTA * (gm + gs) * 1e9;
}

int tide_number(const char *s, double *v)
{
    const char *q = s;
    double x = 0, f = 0.1;
    int neg = 0, digits = 0;
    while (*q == ' ' || *q == '\t') q++;
    if (*q == '-' || *q == '+') neg = *q++ == '-';
    for (; isdigit((unsigned char)*q); q++, digits++) x = x * 10 + (*q - '0');
    if (*q == '.' || *q == ',')
        for (q++; isdigit((unsigned char)*q); q++, digits++, f /= 10) x += (*q - '0') * f;
    if (!digits) return 0;
    *v = neg ? -x : x;
    return (int)(q - s);
}
