/* Stand-in: the earth-tide computation shared by the stand-ins for Gezeiten.dll, the ETGTAB program
   and the ETERNA program ET34-ANA-V80 (see tide.c). */
#ifndef TIDE_H
#define TIDE_H

/* Vertical gravity tide (change of g, positive when g grows) in nm/s^2 at latitude and east longitude
   in degrees, height in m and a UTC date and hour of day; solid-earth amplitude factor 1.16 included. */
double tide_gravity(double lat, double lon, double height, int year, int month, int day, double hours);

/* Reads a decimal number written with '.' or ',' whatever the C locale; returns the characters read
   (leading blanks included) or 0. */
int tide_number(const char *s, double *v);

int tide_days_in_month(int year, int month);

#endif
