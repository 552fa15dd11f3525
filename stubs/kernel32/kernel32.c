/* Stand-in for the two profile functions of Windows' kernel32 that GALLARIA's IniFile.cs calls,
 * GetPrivateProfileStringW and WritePrivateProfileStringW. Built as libkernel32.so, which Mono
 * loads for DllImport("kernel32"); strings arrive as UTF-16 (CharSet.Unicode). It really reads and
 * writes the INI file (stored as UTF-8): [section] lines, key=value lines, names compared without
 * case. A null key deletes the section, a null value the key; a missing file is created on write. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

typedef uint16_t wchar16;

static char *to_utf8(const wchar16 *w)
{
    size_t n = 0, o = 0;
    if (!w) return NULL;
    while (w[n]) n++;
    char *s = malloc(n * 3 + 1);
    for (size_t i = 0; i < n; i++) {
        uint32_t c = w[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n) c = 0x10000 + ((c - 0xD800) << 10) + (w[++i] - 0xDC00);
        if (c < 0x80) s[o++] = c;
        else if (c < 0x800) { s[o++] = 0xC0 | c >> 6; s[o++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { s[o++] = 0xE0 | c >> 12; s[o++] = 0x80 | (c >> 6 & 0x3F); s[o++] = 0x80 | (c & 0x3F); }
        else { s = realloc(s, n * 3 + 2); s[o++] = 0xF0 | c >> 18; s[o++] = 0x80 | (c >> 12 & 0x3F); s[o++] = 0x80 | (c >> 6 & 0x3F); s[o++] = 0x80 | (c & 0x3F); }
    }
    s[o] = 0;
    return s;
}

/* Copies UTF-8 text of length len into out (size units, null terminated); returns units written. */
static int from_utf8(const char *s, size_t len, wchar16 *out, int size)
{
    int o = 0;
    const unsigned char *p = (const unsigned char *)s, *end = p + len;
    while (p < end && o < size - 1) {
        uint32_t c = *p++;
        int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        if (more) c &= 0x3F >> more;
        while (more-- && p < end) c = (c << 6) | (*p++ & 0x3F);
        if (c >= 0x10000) {
            if (o + 2 > size - 1) break;
            c -= 0x10000; out[o++] = 0xD800 + (c >> 10); c = 0xDC00 + (c & 0x3FF);
        }
        out[o++] = c;
    }
    out[o] = 0;
    return o;
}

static char *read_file(const char *path)
{
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *buf = malloc(n + 1);
    n = fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    return buf;
}

/* Trimmed bounds of [b, e). */
static void trim(const char **b, const char **e)
{
    while (*b < *e && isspace((unsigned char)**b)) (*b)++;
    while (*e > *b && isspace((unsigned char)(*e)[-1])) (*e)--;
}

static int same(const char *b, const char *e, const char *name)
{
    return (size_t)(e - b) == strlen(name) && strncasecmp(b, name, e - b) == 0;
}

/* For the line [b, e): 1 and the name bounds for a section line, 2 and the key bounds for a key line, else 0. */
static int classify(const char *b, const char *e, const char **nb, const char **ne)
{
    trim(&b, &e);
    if (e - b >= 2 && *b == '[' && e[-1] == ']') { *nb = b + 1; *ne = e - 1; trim(nb, ne); return 1; }
    const char *eq = memchr(b, '=', e - b);
    if (eq && *b != ';') { *nb = b; *ne = eq; trim(nb, ne); return 2; }
    return 0;
}

int GetPrivateProfileString(const wchar16 *section, const wchar16 *key, const wchar16 *def, wchar16 *ret, int size, const wchar16 *file)
{
    char *sec = to_utf8(section), *k = to_utf8(key), *d = to_utf8(def), *path = to_utf8(file);
    char *text = path ? read_file(path) : NULL;
    int result = -1, insec = 0;
    for (const char *b = text; b && *b && result < 0 && sec && k;) {
        const char *e = strchr(b, '\n'), *nb, *ne;
        if (!e) e = b + strlen(b);
        int kind = classify(b, e, &nb, &ne);
        if (kind == 1) insec = same(nb, ne, sec);
        else if (kind == 2 && insec && same(nb, ne, k)) {
            const char *vb = memchr(b, '=', e - b) + 1, *ve = e;
            trim(&vb, &ve);
            if (ve - vb >= 2 && (*vb == '"' || *vb == '\'') && ve[-1] == *vb) { vb++; ve--; }
            result = from_utf8(vb, ve - vb, ret, size);
        }
        b = *e ? e + 1 : e;
    }
    if (result < 0 && size > 0) {
        const char *vb = d ? d : "", *ve = vb + strlen(vb);
        while (ve > vb && isspace((unsigned char)ve[-1])) ve--;
        result = from_utf8(vb, ve - vb, ret, size);
    }
    free(sec); free(k); free(d); free(path); free(text);
    return result < 0 ? 0 : result;
}

/* Inserts "key=value\n" at pos in the text that ends at *end. */
static void insert_key(char *pos, char **end, const char *k, const char *v)
{
    size_t n = strlen(k) + strlen(v) + 2;
    memmove(pos + n, pos, *end - pos);
    memcpy(pos, k, strlen(k)); pos[strlen(k)] = '='; memcpy(pos + strlen(k) + 1, v, strlen(v)); pos[n - 1] = '\n';
    *end += n;
}

int64_t WritePrivateProfileString(const wchar16 *section, const wchar16 *key, const wchar16 *value, const wchar16 *file)
{
    char *sec = to_utf8(section), *k = to_utf8(key), *v = to_utf8(value), *path = to_utf8(file);
    char *text = path ? read_file(path) : NULL;
    size_t cap = (text ? strlen(text) : 0) + (sec ? strlen(sec) : 0) + (k ? strlen(k) : 0) + (v ? strlen(v) : 0) + 16;
    char *out = malloc(cap), *o = out, *last = NULL; /* last: end of the target section's last line in out */
    int insec = 0, done = (k == NULL || v == NULL);
    for (const char *b = text; sec && b && *b;) {
        const char *e = strchr(b, '\n'), *nb, *ne;
        const char *next = e ? e + 1 : b + strlen(b);
        if (!e) e = next;
        int kind = classify(b, e, &nb, &ne), keep = 1;
        if (kind == 1) {
            if (insec && !done) { insert_key(last, &o, k, v); done = 1; }
            insec = same(nb, ne, sec);
            keep = !(insec && k == NULL);
        } else if (insec && k == NULL) keep = 0;
        else if (kind == 2 && insec && same(nb, ne, k)) {
            keep = 0;
            if (!done) { insert_key(o, &o, k, v); done = 1; }
        }
        if (keep) {
            memcpy(o, b, next - b); o += next - b;
            if (next == e && e > b) *o++ = '\n';
        }
        if (insec && kind != 0) last = o;
        b = next;
    }
    if (insec && !done) { insert_key(last, &o, k, v); done = 1; }
    *o = 0;
    FILE *f = (sec && path) ? fopen(path, "wb") : NULL;
    if (f && done) fputs(out, f);
    else if (f) fprintf(f, "%s[%s]\n%s=%s\n", out, sec, k, v); /* section not found: append it */
    int ok = f != NULL;
    if (f) fclose(f);
    free(sec); free(k); free(v); free(path); free(text); free(out);
    return ok;
}
