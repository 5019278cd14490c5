/* Replaces Windows' KERNEL32 profile functions GetPrivateProfileString and WritePrivateProfileString
   for 005's clsINI under Mono (named by the dllmap in Customer_Display.exe.config). Strings arrive as
   UTF-8; the file name may use backslashes. Lines are written as key=value with CRLF, as Windows does. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static void fixpath(const char *in, char *out)
{
    size_t i;
    for (i = 0; in[i] && i < 4095; i++)
        out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = 0;
}

static char *readall(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *s;
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    rewind(f);
    s = malloc(n + 1);
    n = (long)fread(s, 1, n, f);
    s[n] = 0;
    fclose(f);
    return s;
}

static const char *trim(const char *a, const char *b, size_t *len)
{
    while (a < b && isspace((unsigned char)*a))
        a++;
    while (b > a && isspace((unsigned char)b[-1]))
        b--;
    *len = b - a;
    return a;
}

static int same(const char *a, const char *z, const char *b)
{
    size_t n;
    a = trim(a, z, &n);
    return n == strlen(b) && strncasecmp(a, b, n) == 0;
}

/* 1 when the section exists. *kl..*ke: the key's line (kl NULL when missing); *se: after the
   section's last non-blank line. Names compare without case, as on Windows. */
static int find(const char *s, const char *sec, const char *key, const char **kl, const char **ke, const char **se)
{
    const char *p = s, *e, *next, *t, *c;
    int in = 0, found = 0;
    size_t n;
    *kl = NULL;
    while (*p) {
        e = strchr(p, '\n');
        next = e ? e + 1 : p + strlen(p);
        t = trim(p, next, &n);
        if (n && *t == '[') {
            if (in)
                break;
            c = memchr(t, ']', n);
            in = c && same(t + 1, c, sec);
            if (in) {
                found = 1;
                *se = next;
            }
        } else if (in && n) {
            *se = next;
            c = memchr(t, '=', n);
            if (c && same(t, c, key)) {
                *kl = p;
                *ke = next;
                return 1;
            }
        }
        p = next;
    }
    return found;
}

/* The value (quotes stripped) or the default (trailing blanks stripped), cut to size - 1 bytes;
   returns the bytes copied. */
int GetPrivateProfileString(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    char path[4096], *s;
    const char *kl, *ke, *se, *v = def ? def : "";
    size_t n = strlen(v);
    if (size <= 0)
        return 0;
    fixpath(file, path);
    s = readall(path);
    if (s && find(s, app, key, &kl, &ke, &se) && kl) {
        v = trim(strchr(kl, '=') + 1, ke, &n);
        if (n >= 2 && (*v == '"' || *v == '\'') && v[n - 1] == *v) {
            v++;
            n -= 2;
        }
    } else {
        while (n && v[n - 1] == ' ')
            n--;
    }
    if (n > (size_t)size - 1) {
        n = size - 1;
        while (n && (v[n] & 0xC0) == 0x80)
            n--;
    }
    memcpy(buf, v, n);
    buf[n] = 0;
    free(s);
    return (int)n;
}

/* Replaces the key's line, or adds the key at the end of its section, or adds the section at the
   end of the file (created when missing). Nonzero on success. */
int WritePrivateProfileString(const char *app, const char *key, const char *val, const char *file)
{
    char path[4096], *s;
    const char *kl, *ke, *se = NULL;
    FILE *f;
    int has;
    if (!app || !key || !val)
        return 0;
    fixpath(file, path);
    s = readall(path);
    if (!s)
        s = calloc(1, 1);
    has = find(s, app, key, &kl, &ke, &se);
    f = fopen(path, "wb");
    if (!f) {
        free(s);
        return 0;
    }
    if (kl) {
        fwrite(s, 1, kl - s, f);
        fprintf(f, "%s=%s\r\n%s", key, val, ke);
    } else if (has) {
        fwrite(s, 1, se - s, f);
        fprintf(f, "%s%s=%s\r\n%s", se[-1] == '\n' ? "" : "\r\n", key, val, se);
    } else {
        fprintf(f, "%s%s[%s]\r\n%s=%s\r\n", s, *s && s[strlen(s) - 1] != '\n' ? "\r\n" : "", app, key, val);
    }
    fclose(f);
    free(s);
    return 1;
}
