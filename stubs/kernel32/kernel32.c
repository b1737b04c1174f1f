/*
 * Stand-in for the INI functions of the Windows kernel32 DLL, which Mono on Linux cannot load.
 * IOB_UT.IniFile (003_IOBUT/src/IniFile.cs) calls them through [DllImport("kernel32")]; built as
 * libkernel32.so and copied next to the assemblies, this file really reads and writes the INI file:
 * GetPrivateProfileString/Int/Section and WritePrivateProfileString/Section.
 * Strings arrive as UTF-8 (Mono's marshalling on Linux). Sections and keys match without regard to
 * letter case; keys and values are trimmed; a value in matching quotes loses them on reading.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct {
    char **lines;
    int count;
    int cap;
    int crlf;
} ini_t;

static void add_line(ini_t *ini, int at, const char *text, size_t len)
{
    if (ini->count == ini->cap) {
        ini->cap = ini->cap ? ini->cap * 2 : 32;
        ini->lines = realloc(ini->lines, ini->cap * sizeof(char *));
    }
    memmove(ini->lines + at + 1, ini->lines + at, (ini->count - at) * sizeof(char *));
    ini->lines[at] = malloc(len + 1);
    memcpy(ini->lines[at], text, len);
    ini->lines[at][len] = 0;
    ini->count++;
}

static void del_line(ini_t *ini, int at)
{
    free(ini->lines[at]);
    memmove(ini->lines + at, ini->lines + at + 1, (ini->count - at - 1) * sizeof(char *));
    ini->count--;
}

static void ini_load(ini_t *ini, const char *path)
{
    memset(ini, 0, sizeof(*ini));
    FILE *f = fopen(path, "rb");
    if (!f)
        return;
    char *buf = NULL;
    size_t len = 0, cap = 0;
    int c;
    while ((c = fgetc(f)) != EOF) {
        if (len + 1 >= cap) {
            cap = cap ? cap * 2 : 4096;
            buf = realloc(buf, cap);
        }
        buf[len++] = (char)c;
    }
    fclose(f);
    size_t start = 0;
    /* a UTF-8 byte order mark is skipped */
    if (len >= 3 && (unsigned char)buf[0] == 0xEF && (unsigned char)buf[1] == 0xBB && (unsigned char)buf[2] == 0xBF)
        start = 3;
    for (size_t i = start; i <= len; i++) {
        if (i == len || buf[i] == '\n') {
            size_t end = i;
            if (end > start && buf[end - 1] == '\r') {
                end--;
                ini->crlf = 1;
            }
            if (i < len || end > start)
                add_line(ini, ini->count, buf + start, end - start);
            start = i + 1;
        }
    }
    free(buf);
}

static int ini_save(ini_t *ini, const char *path)
{
    FILE *f = fopen(path, "wb");
    if (!f)
        return 0;
    for (int i = 0; i < ini->count; i++) {
        fputs(ini->lines[i], f);
        fputs(ini->crlf ? "\r\n" : "\n", f);
    }
    fclose(f);
    return 1;
}

static void ini_free(ini_t *ini)
{
    for (int i = 0; i < ini->count; i++)
        free(ini->lines[i]);
    free(ini->lines);
}

/* Trimmed span of s[0..len). */
static void trim(const char **s, size_t *len)
{
    while (*len && isspace((unsigned char)**s)) {
        (*s)++;
        (*len)--;
    }
    while (*len && isspace((unsigned char)(*s)[*len - 1]))
        (*len)--;
}

static int same(const char *a, size_t alen, const char *b)
{
    return alen == strlen(b) && strncasecmp(a, b, alen) == 0;
}

/* If the line is a section header, its trimmed name. */
static int header(const char *line, const char **name, size_t *nlen)
{
    const char *s = line;
    size_t len = strlen(line);
    trim(&s, &len);
    if (len < 2 || s[0] != '[')
        return 0;
    const char *close = memchr(s, ']', len);
    if (!close)
        return 0;
    *name = s + 1;
    *nlen = close - s - 1;
    trim(name, nlen);
    return 1;
}

/* Index of the header of the section, or -1. */
static int find_section(ini_t *ini, const char *section)
{
    const char *n;
    size_t nl;
    for (int i = 0; i < ini->count; i++)
        if (header(ini->lines[i], &n, &nl) && same(n, nl, section))
            return i;
    return -1;
}

/* Index after the last line of the section starting at header hdr. */
static int section_end(ini_t *ini, int hdr)
{
    const char *n;
    size_t nl;
    int i = hdr + 1;
    while (i < ini->count && !header(ini->lines[i], &n, &nl))
        i++;
    return i;
}

/* Splits a key=value line (comments and lines without '=' give 0). */
static int entry(const char *line, const char **key, size_t *klen, const char **val, size_t *vlen)
{
    const char *s = line;
    size_t len = strlen(line);
    trim(&s, &len);
    if (len == 0 || s[0] == ';')
        return 0;
    const char *eq = memchr(s, '=', len);
    if (!eq)
        return 0;
    *key = s;
    *klen = eq - s;
    trim(key, klen);
    *val = eq + 1;
    *vlen = s + len - *val;
    trim(val, vlen);
    return 1;
}

static int find_key(ini_t *ini, int hdr, const char *key)
{
    const char *k, *v;
    size_t kl, vl;
    int end = section_end(ini, hdr);
    for (int i = hdr + 1; i < end; i++)
        if (entry(ini->lines[i], &k, &kl, &v, &vl) && same(k, kl, key))
            return i;
    return -1;
}

static int copy_out(char *ret, int size, const char *s, size_t len)
{
    if (size <= 0 || !ret)
        return 0;
    if (len > (size_t)size - 1)
        len = size - 1;
    memcpy(ret, s, len);
    ret[len] = 0;
    return (int)len;
}

/* Looks the value up; 1 when the key is there. */
static int lookup(const char *section, const char *key, const char *path, char **out)
{
    ini_t ini;
    int found = 0;
    ini_load(&ini, path);
    int hdr = section ? find_section(&ini, section) : -1;
    int at = hdr >= 0 && key ? find_key(&ini, hdr, key) : -1;
    if (at >= 0) {
        const char *k, *v;
        size_t kl, vl;
        entry(ini.lines[at], &k, &kl, &v, &vl);
        if (vl >= 2 && (v[0] == '"' || v[0] == '\'') && v[vl - 1] == v[0]) {
            v++;
            vl -= 2;
        }
        *out = strndup(v, vl);
        found = 1;
    }
    ini_free(&ini);
    return found;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def, char *ret, int size, const char *path)
{
    char *val = NULL;
    int n;
    if (lookup(section, key, path, &val)) {
        n = copy_out(ret, size, val, strlen(val));
        free(val);
    } else {
        const char *d = def ? def : "";
        size_t dl = strlen(d);
        while (dl && isspace((unsigned char)d[dl - 1]))
            dl--;
        n = copy_out(ret, size, d, dl);
    }
    return n;
}

int GetPrivateProfileInt(const char *section, const char *key, int def, const char *path)
{
    char *val = NULL;
    int n = def;
    if (lookup(section, key, path, &val)) {
        /* an empty value keeps the default; text that is no number reads as 0 */
        if (val[0])
            n = (int)strtol(val, NULL, 10);
        free(val);
    }
    return n;
}

int GetPrivateProfileSection(const char *section, char *ret, uint32_t size, const char *path)
{
    ini_t ini;
    uint32_t pos = 0;
    if (size < 2)
        return 0;
    ini_load(&ini, path);
    int hdr = section ? find_section(&ini, section) : -1;
    if (hdr >= 0) {
        int end = section_end(&ini, hdr);
        for (int i = hdr + 1; i < end; i++) {
            const char *k, *v;
            size_t kl, vl;
            if (!entry(ini.lines[i], &k, &kl, &v, &vl))
                continue;
            size_t need = kl + 1 + vl + 1;
            if (pos + need > size - 1) {
                /* too small: as much as fits, the count being size - 2 */
                ini_free(&ini);
                ret[size - 2] = 0;
                ret[size - 1] = 0;
                return (int)(size - 2);
            }
            memcpy(ret + pos, k, kl);
            ret[pos + kl] = '=';
            memcpy(ret + pos + kl + 1, v, vl);
            ret[pos + kl + 1 + vl] = 0;
            pos += need;
        }
    }
    ini_free(&ini);
    ret[pos] = 0;
    if (pos == 0)
        ret[1] = 0;
    return (int)pos;
}

int64_t WritePrivateProfileString(const char *section, const char *key, const char *val, const char *path)
{
    ini_t ini;
    if (!section || !path)
        return 0;
    ini_load(&ini, path);
    int hdr = find_section(&ini, section);
    if (!key) {
        /* no key: the whole section goes */
        if (hdr >= 0) {
            int end = section_end(&ini, hdr);
            for (int i = end - 1; i >= hdr; i--)
                del_line(&ini, i);
        }
    } else {
        int at = hdr >= 0 ? find_key(&ini, hdr, key) : -1;
        if (!val) {
            /* no value: only the key goes */
            if (at >= 0)
                del_line(&ini, at);
        } else {
            size_t len = strlen(key) + 1 + strlen(val);
            char *line = malloc(len + 1);
            sprintf(line, "%s=%s", key, val);
            if (at >= 0) {
                free(ini.lines[at]);
                ini.lines[at] = line;
            } else {
                if (hdr < 0) {
                    char *h = malloc(strlen(section) + 3);
                    sprintf(h, "[%s]", section);
                    add_line(&ini, ini.count, h, strlen(h));
                    free(h);
                    hdr = ini.count - 1;
                }
                /* after the section's last entry, before any blank lines that close it */
                int end = section_end(&ini, hdr);
                while (end > hdr + 1 && ini.lines[end - 1][strspn(ini.lines[end - 1], " \t")] == 0)
                    end--;
                add_line(&ini, end, line, len);
                free(line);
            }
        }
    }
    int ok = ini_save(&ini, path);
    ini_free(&ini);
    return ok;
}

int WritePrivateProfileSection(const char *section, const char *value, const char *path)
{
    ini_t ini;
    if (!section || !path)
        return 0;
    ini_load(&ini, path);
    int hdr = find_section(&ini, section);
    if (hdr >= 0) {
        int end = section_end(&ini, hdr);
        for (int i = end - 1; i > hdr; i--)
            del_line(&ini, i);
        if (!value)
            del_line(&ini, hdr);
    }
    if (value) {
        /* the new entries: "key=value" strings, each ending in a null, with one more at the end */
        if (hdr < 0) {
            char *h = malloc(strlen(section) + 3);
            sprintf(h, "[%s]", section);
            add_line(&ini, ini.count, h, strlen(h));
            free(h);
            hdr = ini.count - 1;
        }
        int at = hdr + 1;
        for (const char *p = value; *p; p += strlen(p) + 1)
            add_line(&ini, at++, p, strlen(p));
    }
    int ok = ini_save(&ini, path);
    ini_free(&ini);
    return ok;
}
