/* Stand-in for Gezeiten.dll (libgezeiten.so): GezeitenL, the gravity tide at a place and UTC time.
   The tide is computed (tide.c); the yearly data table named by datei is not needed and not read.
   Returns 0, or 3117 coordinates, 3118 date, 3119 time, 3120 position outside Germany. */
#include <stdint.h>
#include <stdio.h>
#include <math.h>
#include "tide.h"

/* breite, laenge: decimal degrees ("50,931" or "50.931"); datum "dd.MM.yyyy"; uhrzeit "HH:MM" UTC;
   wert: gravity tide in 1e-7 mGal (= 0.001 nm/s^2), the caller's korr = -wert / 1e7 * gFaktor mGal */
int32_t GezeitenL(const char *breite, const char *laenge, const char *datum, const char *uhrzeit,
                  const char *datei, int32_t *wert)
{
    double lat, lon;
    int d, m, y, hh, mm, n1, n2;
    char end;
    (void)datei;
    n1 = breite ? tide_number(breite, &lat) : 0;
    n2 = laenge ? tide_number(laenge, &lon) : 0;
    if (!n1 || breite[n1] || !n2 || laenge[n2] || lat < -90 || lat > 90 || lon < -180 || lon > 180)
        return 3117;
    if (!datum || sscanf(datum, "%2d.%2d.%4d%c", &d, &m, &y, &end) != 3 || y < 1600 ||
        d < 1 || d > tide_days_in_month(y, m))
        return 3118;
    if (!uhrzeit || sscanf(uhrzeit, "%2d:%2d%c", &hh, &mm, &end) != 2 || hh < 0 || hh > 23 ||
        mm < 0 || mm > 59)
        return 3119;
    if (lat < 47.0 || lat > 55.2 || lon < 5.5 || lon > 15.5)
        return 3120;
    *wert = (int32_t)lround(tide_gravity(lat, lon, 0.0, y, m, d, hh + mm / 60.0) * 1000.0);
    return 0;
}
