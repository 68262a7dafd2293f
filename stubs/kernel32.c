/* Stand-in for KERNEL32.DLL's GetPrivateProfileString and WritePrivateProfileString, which this
 * machine lacks: a shared library, preloaded into mono with LD_PRELOAD, that reads and writes
 * INI files. Build: cc -shared -fPIC -o stubs/bin/libkernel32.so stubs/kernel32.c */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* Trims [s, e) in place and returns the new start; *e becomes the new end. */
static char *trim(char *s, char **e)
{
    while (s < *e && isspace((unsigned char)*s)) s++;
    while (*e > s && isspace((unsigned char)(*e)[-1])) (*e)--;
    return s;
}

/* Is the line [s, e) the section header of app? */
static int is_section(char *s, char *e, const char *app, int *any)
{
    s = trim(s, &e);
    *any = s < e && *s == '[';
    if (!*any) return 0;
    char *close = memchr(s, ']', e - s);
    if (!close) return 0;
    char *n = s + 1;
    n = trim(n, &close);
    return (size_t)(close - n) == strlen(app) && strncasecmp(n, app, close - n) == 0;
}

/* Is the line [s, e) the key's line? If so, *val and *vend mark its trimmed value. */
static int is_key(char *s, char *e, const char *key, char **val, char **vend)
{
    char *eq = memchr(s, '=', e - s);
    if (!eq) return 0;
    char *kend = eq;
    char *k = trim(s, &kend);
    if ((size_t)(kend - k) != strlen(key) || strncasecmp(k, key, kend - k) != 0) return 0;
    *vend = e;
    *val = trim(eq + 1, vend);
    return 1;
}

static char *read_all(const char *file, size_t *len)
{
    FILE *f = fopen(file, "rb");
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *len = ftell(f);
    rewind(f);
    char *buf = malloc(*len + 1);
    *len = fread(buf, 1, *len, f);
    buf[*len] = 0;
    fclose(f);
    return buf;
}

/* Walks the lines of buf. found: the key's line; sec_end: where the section's last
 * non-blank line ends (NULL when the section is missing). */
static void find(char *buf, size_t len, const char *app, const char *key,
                 char **found, char **fend, char **val, char **vend, char **sec_end)
{
    int in = 0, any;
    *found = *sec_end = NULL;
    for (char *s = buf; s < buf + len;) {
        char *nl = memchr(s, '\n', buf + len - s);
        char *e = nl ? nl : buf + len, *next = nl ? nl + 1 : buf + len;
        int header = is_section(s, e, app, &any);
        if (any) in = header;
        if (header) *sec_end = next;
        else if (in) {
            if (!*found && is_key(s, e, key, val, vend)) { *found = s; *fend = e; }
            char *te = e;
            if (trim(s, &te) < te) *sec_end = next;
        }
        s = next;
    }
}

int GetPrivateProfileString(const char *app, const char *key, const char *def,
                            char *out, int size, const char *file)
{
    size_t len = 0;
    char *buf = read_all(file, &len), *found = NULL, *fend, *val, *vend, *sec_end;
    if (buf) find(buf, len, app, key, &found, &fend, &val, &vend, &sec_end);
    const char *v = found ? val : def ? def : "";
    size_t n = found ? (size_t)(vend - val) : strlen(v);
    if (size <= 0) { free(buf); return 0; }
    if (n > (size_t)size - 1) n = size - 1;
    memcpy(out, v, n);
    out[n] = 0;
    free(buf);
    return (int)n;
}

int WritePrivateProfileString(const char *app, const char *key, const char *value, const char *file)
{
    size_t len = 0;
    char *buf = read_all(file, &len), *found = NULL, *fend, *val, *vend, *sec_end = NULL;
    if (!buf) buf = calloc(1, 1);
    find(buf, len, app, key, &found, &fend, &val, &vend, &sec_end);
    FILE *f = fopen(file, "wb");
    if (!f) { free(buf); return 0; }
    if (found) {
        /* replace the value in place, keeping the line's own ending (a CR before the LF) */
        fwrite(buf, 1, val - buf, f);
        fputs(value, f);
        fwrite(vend, 1, buf + len - vend, f);
    } else if (sec_end) {
        fwrite(buf, 1, sec_end - buf, f);
        if (sec_end > buf && sec_end[-1] != '\n') fputs("\n", f);
        fprintf(f, "%s=%s\n", key, value);
        fwrite(sec_end, 1, buf + len - sec_end, f);
    } else {
        fwrite(buf, 1, len, f);
        if (len && buf[len - 1] != '\n') fputs("\n", f);
        fprintf(f, "[%s]\n%s=%s\n", app, key, value);
    }
    fclose(f);
    free(buf);
    return 1;
}
