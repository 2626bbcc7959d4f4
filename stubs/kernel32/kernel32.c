/* Stand-in for the three kernel32 functions the program calls
 * (GetPrivateProfileStringA, WritePrivateProfileStringA, GetTickCount),
 * written from the program's calls. Strings are the bytes Mono hands over
 * (UTF-8); section and key names match ignoring ASCII case; '\' in a path
 * is a path separator. Lines are written with "\n"; "\r\n" is read too.
 * Build: gcc -shared -fPIC -O2 -o libkernel32.so kernel32.c */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>

typedef struct { const char *s; size_t n; } span;

static char *unix_path(const char *file)
{
    char *p = strdup(file), *c;
    for (c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

/* Whole file into memory, NUL-terminated; NULL if it cannot be read. */
static char *load(const char *file, size_t *len)
{
    char *path = unix_path(file), *buf = NULL;
    FILE *f = fopen(path, "rb");
    long n;
    free(path);
    if (!f) return NULL;
    if (fseek(f, 0, SEEK_END) == 0 && (n = ftell(f)) >= 0 && fseek(f, 0, SEEK_SET) == 0
        && (buf = malloc(n + 1)) != NULL) {
        *len = fread(buf, 1, n, f);
        buf[*len] = 0;
    }
    fclose(f);
    return buf;
}

static span trim(const char *s, size_t n)
{
    span t;
    while (n && (*s == ' ' || *s == '\t')) s++, n--;
    while (n && (s[n - 1] == ' ' || s[n - 1] == '\t' || s[n - 1] == '\r')) n--;
    t.s = s; t.n = n;
    return t;
}

static int same_name(span a, const char *b)
{
    span t = trim(b, strlen(b));
    size_t i;
    if (a.n != t.n) return 0;
    for (i = 0; i < a.n; i++) {
        unsigned char x = a.s[i], y = t.s[i];
        if (x >= 'A' && x <= 'Z') x += 32;
        if (y >= 'A' && y <= 'Z') y += 32;
        if (x != y) return 0;
    }
    return 1;
}

/* Where things are in the file text, as byte offsets (-1 = not there). */
typedef struct {
    long sec;      /* start of the section's [header] line */
    long sec_end;  /* start of the next section's header, or end of file */
    long ins;      /* end of the section's last non-blank line, past its newline */
    long key;      /* start of the key's line */
    long key_end;  /* end of the key's line, past its newline */
    long val;      /* just after the key line's '=' */
} found;

static found find(const char *text, size_t len, const char *section, const char *key)
{
    found r = { -1, (long)len, -1, -1, -1, -1 };
    size_t pos = 0;
    if (len >= 3 && memcmp(text, "\xEF\xBB\xBF", 3) == 0) pos = 3;
    while (pos < len) {
        const char *line = text + pos, *nl = memchr(line, '\n', len - pos);
        size_t n = nl ? (size_t)(nl - line) : len - pos;
        size_t next = nl ? pos + n + 1 : len;
        span t = trim(line, n);
        if (t.n && t.s[0] == '[') {
            const char *close = memchr(t.s, ']', t.n);
            if (r.sec >= 0) { r.sec_end = pos; break; }
            if (same_name(trim(t.s + 1, (close ? close : t.s + t.n) - t.s - 1), section)) {
                r.sec = pos;
                r.ins = next;
            }
        } else if (r.sec >= 0 && t.n) {
            const char *eq = memchr(t.s, '=', t.n);
            r.ins = next;
            if (eq && r.key < 0 && key && same_name(trim(t.s, eq - t.s), key)) {
                r.key = pos;
                r.key_end = next;
                r.val = eq + 1 - text;
            }
        }
        pos = next;
    }
    return r;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    size_t len = 0, n;
    char *text = (section && key && file) ? load(file, &len) : NULL;
    span v;
    if (!def) def = "";
    v = trim(def, strlen(def));
    if (text) {
        found r = find(text, len, section, key);
        if (r.key >= 0) {
            const char *end = memchr(text + r.val, '\n', len - r.val);
            v = trim(text + r.val, (end ? end - text : (long)len) - r.val);
        }
    }
    n = v.n;
    if (size <= 0) n = 0;
    else if (n > (size_t)size - 1) {
        n = size - 1;
        /* do not cut a UTF-8 character in two */
        while (n && ((unsigned char)v.s[n] & 0xC0) == 0x80) n--;
    }
    if (size > 0) {
        memmove(buf, v.s, n);
        buf[n] = 0;
    }
    free(text);
    return (int)n;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    size_t len = 0;
    char *text, *path;
    const char *sep;
    found r;
    FILE *f;
    int ok;
    if (!section || !file) return 0;
    text = load(file, &len);
    if (!text) text = calloc(1, 1);
    r = find(text, len, section, key);
    if ((!key && r.sec < 0) || (key && !value && r.key < 0)) {
        free(text);
        return 1;  /* nothing to delete */
    }
    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) { free(text); return 0; }
    sep = (len && text[len - 1] != '\n') ? "\n" : "";
    if (!key) {                          /* delete the section */
        fwrite(text, 1, r.sec, f);
        fwrite(text + r.sec_end, 1, len - r.sec_end, f);
    } else if (!value) {                 /* delete the key */
        fwrite(text, 1, r.key, f);
        fwrite(text + r.key_end, 1, len - r.key_end, f);
    } else if (r.key >= 0) {             /* replace the value in place */
        const char *end = memchr(text + r.val, '\n', len - r.val);
        long rest = end ? end - text : (long)len;
        if (end && end > text + r.val && end[-1] == '\r') rest--;
        fwrite(text, 1, r.val, f);
        fputs(value, f);
        fwrite(text + rest, 1, len - rest, f);
    } else if (r.sec >= 0) {             /* new key at the end of its section */
        fwrite(text, 1, r.ins, f);
        fprintf(f, "%s%s=%s\n", (size_t)r.ins == len ? sep : "", key, value);
        fwrite(text + r.ins, 1, len - r.ins, f);
    } else {                             /* new section at the end of the file */
        fwrite(text, 1, len, f);
        fprintf(f, "%s[%s]\n%s=%s\n", sep, section, key, value);
    }
    ok = ferror(f) == 0;
    ok = (fclose(f) == 0) && ok;
    free(text);
    return ok;
}

unsigned int GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (unsigned int)((unsigned long long)ts.tv_sec * 1000u + ts.tv_nsec / 1000000);
}
