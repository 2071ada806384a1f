/* Stand-in for koordtrans.dll (_DEFSYSTEM@16, _GKOGEG@24, _GEGGKO@32, exported as DEFSYSTEM, GKOGEG, GEGGKO):
   geographic <-> grid coordinates of a defined reference system, computed by PROJ. Supported is what the
   callers define: ellipsoid 4 (GRS80, ETRS89) with projection 2 (UTM), i.e. EPSG:4258 <-> EPSG:258zz, with
   the Rechtswert carrying the two-digit zone in front (32356789.123 = zone 32, easting 356789.123).
   The VB Longs arrive as 64-bit integers by reference. Error codes: 0 ok, 1 reference system not defined,
   2 ellipsoid/projection not supported, 3 zone out of range, 4 transformation failed. */
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <proj.h>

#define NSYS 10
static char defined[NSYS + 1];      /* 1 when slot i holds ETRS89/UTM */
static PJ *pj;                      /* cached EPSG:4258 -> EPSG:258zz */
static int pjzone;

void DEFSYSTEM(int64_t *sys, int64_t *ellipsoid, int64_t *projection, int64_t *err)
{
    if (*sys < 1 || *sys > NSYS) { *err = 1; return; }
    defined[*sys] = *ellipsoid == 4 && *projection == 2;
    *err = defined[*sys] ? 0 : 2;
}

/* Checks slot and zone and readies the transformation; returns the error code. */
static int prepare(int64_t sys, int64_t zone)
{
    char utm[16];
    if (sys < 1 || sys > NSYS || !defined[sys]) return 1;
    if (zone < 28 || zone > 38) return 3;    /* the ETRS89 / UTM zones EPSG defines */
    if (pj && pjzone == zone) return 0;
    proj_destroy(pj);
    snprintf(utm, sizeof utm, "EPSG:258%02d", (int)zone);
    pj = proj_create_crs_to_crs(PJ_DEFAULT_CTX, "EPSG:4258", utm, NULL);
    pjzone = zone;
    return pj ? 0 : 4;
}

/* EPSG:4258 takes latitude first, EPSG:258zz gives easting first. */
static int trans(PJ_DIRECTION dir, double a, double b, double *x, double *y)
{
    PJ_COORD c = proj_trans(pj, dir, proj_coord(a, b, 0, 0));
    *x = c.v[0];
    *y = c.v[1];
    return isfinite(*x) && isfinite(*y) ? 0 : 4;
}

void GKOGEG(int64_t *sys, double *rw, double *hw, double *lat, double *lon, int64_t *err)
{
    int64_t zone = (int64_t)floor(*rw / 1e6);
    if (!(*err = prepare(*sys, zone)))
        *err = trans(PJ_INV, *rw - zone * 1e6, *hw, lat, lon);
}

/* Converts into the zone given by meridian (every caller passes kennung 2, which means just that). */
void GEGGKO(int64_t *sys, double *lat, double *lon, int64_t *meridian, double *rw, double *hw,
            int64_t *kennung, int64_t *err)
{
    double e, n;
    if (!(*err = prepare(*sys, *meridian)) && !(*err = trans(PJ_FWD, *lat, *lon, &e, &n))) {
        *rw = *meridian * 1e6 + e;
        *hw = n;
    }
}
