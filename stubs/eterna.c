/* Stand-in for the ETERNA program ET34-ANA-V80 (x64_et34-ana-v80-gnusim.exe), prediction mode only.
   In its working folder, "projectdir" holds the project folder (line 1) and its sub path (line 2),
   "project" the project name; the control file is <folder><project>-<sub path with '-'>.INI. From it
   SAMPLERATE, PREDICSPAN, STATLATITU, STATLONITU, STATELEVAT and INITIALEPO are read; after the
   "yes" the gravity tide is computed with tide.c (Longman, factor 1.16; the commdat-v80 tables and
   the wave groups are not used) and written beside the control file as <same name>.prd:
   25 header lines, then rows "YYYYMMDD HHMMSS" + value in nm/s^2 (F10.3). */
#include <stdio.h>
#include <string.h>
#include "tide.h"

static int fail(const char *msg)
{
    printf(" ETERNA: %s\n", msg);
    return 1;
}

/* one line without line end and trailing blanks, '\' turned into '/' */
static int read_line(const char *file, int nr, char *buf, size_t size)
{
    FILE *f = fopen(file, "r");
    size_t n;
    char *c;
    buf[0] = 0;
    if (!f) return 0;
    while (nr-- > 0)
        if (!fgets(buf, (int)size, f)) buf[0] = 0;
    fclose(f);
    for (n = strlen(buf); n && strchr("\r\n \t", buf[n - 1]); n--) buf[n - 1] = 0;
    for (c = buf; *c; c++) if (*c == '\\') *c = '/';
    return 1;
}

static int answer_yes(void)
{
    char a[64];
    fflush(stdout);
    return fgets(a, sizeof a, stdin) && strncmp(a, "yes", 3) == 0;
}

int main(void)
{
    static const char *key[] = { "SAMPLERATE=", "PREDICSPAN=", "STATLATITU=", "STATLONITU=", "STATELEVAT=" };
    char dir[1024], sub[1024], name[256], base[2600], path[2610], line[1024], *c;
    double v[5];
    int found = 0, y = 0, mo = 0, d = 0, i;
    long k;
    FILE *f;

    if (!read_line("projectdir", 1, dir, sizeof dir) || !read_line("projectdir", 2, sub, sizeof sub) ||
        !read_line("project", 1, name, sizeof name) || !dir[0] || !name[0])
        return fail("projectdir or project missing or empty");
    if (dir[strlen(dir) - 1] != '/') strcat(dir, "/");
    for (c = sub; *c; c++) if (*c == '/') *c = '-';
    if (*sub && sub[strlen(sub) - 1] == '-') sub[strlen(sub) - 1] = 0;
    snprintf(base, sizeof base, "%s%s%s%s", dir, name, *sub ? "-" : "", sub);
    snprintf(path, sizeof path, "%s.prd", base);
    remove(path);
    snprintf(path, sizeof path, "%s.INI", base);

    if (!(f = fopen(path, "r"))) return fail("control file not found");
    while (fgets(line, sizeof line, f)) {
        for (i = 0; i < 5; i++)
            if (strncmp(line, key[i], 11) == 0 && tide_number(line + 11, &v[i])) found |= 1 << i;
        if (strncmp(line, "INITIALEPO=", 11) == 0 && sscanf(line + 11, "%d %d %d", &y, &mo, &d) == 3)
            found |= 1 << 5;
    }
    fclose(f);
    if (found != 63 || v[0] < 1 || v[1] < 1 || d < 1 || d > tide_days_in_month(y, mo))
        return fail("control file lacks SAMPLERATE, PREDICSPAN, STATLATITU, STATLONITU, STATELEVAT or INITIALEPO");

    printf(" Program ET34-ANA-V80 (stand-in), prediction of the gravity tide\n");
    printf(" Control file: %s\n", path);
    printf(" Station %.6f %.6f %.3f m, epoch %04d %02d %02d, %ld samples at %g s\n",
           v[2], v[3], v[4], y, mo, d, (long)v[1], v[0]);
    printf("                Confirm with yes = continue or no = stop!\n");
    if (!answer_yes()) return fail("stopped");

    snprintf(path, sizeof path, "%s.prd", base);
    if (!(f = fopen(path, "w"))) return fail("prediction file cannot be written");
    fprintf(f, " Program ET34-ANA-V80 (stand-in): predicted gravity tide, Longman (1959), factor 1.16\n");
    fprintf(f, " Station latitude %.6f deg, longitude %.6f deg, elevation %.3f m\n", v[2], v[3], v[4]);
    fprintf(f, " Initial epoch %04d %02d %02d 00:00 UTC, %ld samples, sampling interval %g s\n", y, mo, d, (long)v[1], v[0]);
    for (i = 4; i <= 25; i++) fputs(i == 25 ? " YYYYMMDD HHMMSS  nm/s**2\n" : "\n", f);
    for (k = 0; k < (long)v[1]; k++) {
        long sec = (long)(k * v[0]);
        int dd = d, mm = mo, yy = y;
        for (; sec >= 86400; sec -= 86400)
            if (++dd > tide_days_in_month(yy, mm)) { dd = 1; if (++mm > 12) { mm = 1; yy++; } }
        fprintf(f, "%04d%02d%02d %02ld%02ld%02ld%10.3f\n", yy, mm, dd, sec / 3600, sec / 60 % 60, sec % 60,
                tide_gravity(v[2], v[3], v[4], yy, mm, dd, sec / 3600.0));
    }
    fclose(f);
    printf(" Prediction written: %s\n", path);
    printf("       To leave the program confirm with yes :\n");
    answer_yes();
    return 0;
}
