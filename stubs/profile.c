/* Stand-in for kernel32.dll's profile API (GetPrivateProfileString, WritePrivateProfileString; the ANSI
   functions that ClsIni and ClsIniMF reach through DllImport). Sections and keys match case-insensitively,
   values are trimmed and lose one pair of surrounding quotes; text is handled as UTF-8 bytes. */
#define _GNU_SOURCE
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Trims s[0..*n) in place; returns the start. */
static char *trim(char *s, size_t *n)
{
    while (*n && isspace((unsigned char)*s)) s++, (*n)--;
    while (*n && isspace((unsigned char)s[*n - 1])) (*n)--;
    return s;
}

/* Section header "[name]": returns 1 and the name when line is one. */
static int section_of(char *line, char **name, size_t *n)
{
    size_t len = strlen(line);
    char *s = trim(line, &len), *e;
    if (!len || *s != '[' || !(e = memchr(s, ']', len))) return 0;
    *n = e - s - 1;
    *name = trim(s + 1, n);
    return 1;
}

/* Does line hold "key = ..."? Sets *val to the text after '=' when it does. */
static int key_is(char *line, const char *key, char **val)
{
    char *eq = strchr(line, '=');
    size_t n;
    if (!eq) return 0;
    n = eq - line;
    line = trim(line, &n);
    *val = eq + 1;
    return n == strlen(key) && !strncasecmp(line, key, n);
}

static int same(const char *s, size_t n, const char *name)
{
    return n == strlen(name) && !strncasecmp(s, name, n);
}

unsigned GetPrivateProfileString(const char *section, const char *key, const char *def,
                                 char *buf, unsigned size, const char *file)
{
    FILE *f = section && key ? fopen(file, "r") : NULL;
    char *line = NULL, *name, *val = NULL, *v = (char *)(def ? def : "");
    size_t cap = 0, n = strlen(v);
    int in = 0;

    if (f) {
        while (getline(&line, &cap, f) >= 0) {
            if (section_of(line, &name, &n)) in = same(name, n, section);
            else if (in && key_is(line, key, &val)) break;
            val = NULL;
        }
        fclose(f);
        if (val) {
            n = strlen(val);
            v = trim(val, &n);
            if (n >= 2 && (*v == '"' || *v == '\'') && v[n - 1] == *v) v++, n -= 2;
        } else n = strlen(v);
    }
    if (!size) { free(line); return 0; }
    if (n > size - 1) {    /* cut, and never inside a UTF-8 sequence */
        n = size - 1;
        while (n && ((unsigned char)v[n] & 0xC0) == 0x80) n--;
    }
    memmove(buf, v, n);
    buf[n] = 0;
    free(line);
    return n;
}

/* A NULL value deletes the key, a NULL key deletes the section (the Win32 rules). */
int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
    FILE *f = fopen(file, "r"), *o;
    char *line = NULL, *name, *val, *out = NULL;
    const char *eol = "\n";
    size_t cap = 0, n, size = 0, blank = 0;
    int in = 0, done = 0, ok;
    ssize_t len;

    if (!section || !(o = open_memstream(&out, &size))) return 0;
    while (f && (len = getline(&line, &cap, f)) >= 0) {
        if (len >= 2 && line[len - 2] == '\r') eol = "\r\n";
        if (section_of(line, &name, &n)) {
            if (in && !done && key && value) fprintf(o, "%s=%s%s", key, value, eol), done = 1;
            for (; blank; blank--) fputs(eol, o);
            if ((in = same(name, n, section)) && !key) continue;
        } else if (in) {
            n = strlen(line);
            trim(line, &n);
            if (!key) continue;
            if (!n) { blank++; continue; }              /* a new key goes before the blank lines */
            for (; blank; blank--) fputs(eol, o);
            if (!done && key_is(line, key, &val)) {
                if (value) fprintf(o, "%.*s%s%s", (int)(val - line), line, value, eol);   /* keeps the key's spelling */
                done = 1;
                continue;
            }
        }
        fputs(line, o);
        if (line[len - 1] != '\n') fputs(eol, o);
    }
    if (!done && key && value) {
        if (!in) fprintf(o, "[%s]%s", section, eol);
        fprintf(o, "%s=%s%s", key, value, eol);
    }
    for (; blank; blank--) fputs(eol, o);
    if (f) fclose(f);
    free(line);
    fclose(o);
    ok = (f = fopen(file, "w")) && fwrite(out, 1, size, f) == size;
    if (f && fclose(f)) ok = 0;
    free(out);
    return ok;
}
