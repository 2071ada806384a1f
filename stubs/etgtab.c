/* Stand-in for the ETGTAB program (etgtab.exe / ETGTAB.exe): reads etgtab.inp from the working
   folder and writes the gravity tide table etgtab.out there, computed with tide.c (Longman, factor
   1.16; the wave-group factors of the input and the potential file etcpot.uft are not used).
   etgtab.out: 42 header lines, then rows "YYYYMMDD HHMMSS" + value in nm/s^2 (F10.3). */
#include <stdio.h>
#include <string.h>
#include "tide.h"

static int fail(const char *msg)
{
    remove("etgtab.out");
    fprintf(stderr, "ETGTAB: %s\n", msg);
    return 1;
}

int main(void)
{
    char line[256];
    double v[11] = { 0 };
    int y, mo, d, h0, ok = 1, n;
    long k, rows;
    FILE *in = fopen("etgtab.inp", "r"), *out;

    if (!in) return fail("etgtab.inp not found");
    /* lines 1..10: "<label>: <value>"; 8 = initial epoch "YYYY MM DD HH" */
    for (n = 1; n <= 10 && fgets(line, sizeof line, in); n++) {
        char *c = strrchr(line, ':');
        if (!c) { ok = 0; break; }
        if (n == 8) ok &= sscanf(c + 1, "%d %d %d %d", &y, &mo, &d, &h0) == 4;
        else ok &= tide_number(c + 1, &v[n]) > 0;
    }
    fclose(in);
    if (!ok || n <= 10) return fail("etgtab.inp: lines 1-10 not readable");
    if (v[6] != 0) return fail("only earth tide component 0 (gravity) is computed");
    if (d < 1 || d > tide_days_in_month(y, mo) || v[9] <= 0 || v[10] < 1)
        return fail("etgtab.inp: epoch, hours or interval invalid");

    if (!(out = fopen("etgtab.out", "w"))) return fail("etgtab.out cannot be written");
    fprintf(out, " Program ETGTAB (stand-in): gravity tide, Longman (1959), amplitude factor 1.16\n");
    fprintf(out, " Ellipsoidal latitude  in degree: %12.4f\n", v[1]);
    fprintf(out, " Ellipsoidal longitude in degree: %12.4f\n", v[2]);
    fprintf(out, " Ellipsoidal height in meter:     %12.3f\n", v[3]);
    fprintf(out, " Initial epoch: %04d %02d %02d %02d UTC, %g hours, interval %g s\n", y, mo, d, h0, v[9], v[10]);
    fprintf(out, " Component 0: gravity tide in nm/s**2\n");
    for (n = 7; n <= 42; n++) fputs(n == 42 ? " YYYYMMDD HHMMSS  nm/s**2\n" : "\n", out);

    rows = (long)(v[9] * 3600.0 / v[10]);
    for (k = 0; k < rows; k++) {
        long sec = h0 * 3600L + (long)(k * v[10]);
        int dd = d, mm = mo, yy = y;
        for (; sec >= 86400; sec -= 86400)
            if (++dd > tide_days_in_month(yy, mm)) { dd = 1; if (++mm > 12) { mm = 1; yy++; } }
        fprintf(out, "%04d%02d%02d %02ld%02ld%02ld%10.3f\n", yy, mm, dd, sec / 3600, sec / 60 % 60, sec % 60,
                tide_gravity(v[1], v[2], v[3], yy, mm, dd, sec / 3600.0));
    }
    fclose(out);
    return 0;
}
