/*
 * Stand-in for the four kernel32.dll functions that ImgContrast (001) calls through
 * ImageVSImage.vb: GetPrivateProfileString (DllImport, CharSet.Unicode, so UTF-16 strings),
 * GetPrivateProfileIntA and WritePrivateProfileStringA (Declare, ANSI, which Mono passes as
 * UTF-8) and GetTickCount. The profile functions read and write real INI files:
 * "[section]" lines and "key=value" lines, names compared without case, values trimmed.
 * The program builds Windows paths such as "<AppData>\bribevan.ini"; backslashes are taken as
 * "/". build.sh compiles this to libkernel32.so beside the exe, where Mono finds it for
 * "kernel32". Mono's own config maps "kernel32.dll" (GetTickCount's Declare) to the process's
 * global symbols, which hold this library's once Load has called GetPrivateProfileString.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <stdint.h>
#include <time.h>

static char *unix_path(const char *p)
{
    char *s = strdup(p), *c;
    for (c = s; *c; c++)
        if (*c == '\\') *c = '/';
    return s;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Reads the whole file; NULL when it does not exist. */
static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    long n;
    char *buf;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    n = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(n + 1);
    n = (long)fread(buf, 1, n, f);
    buf[n] = 0;
    fclose(f);
    return buf;
}

/* Finds section/key in file; copies the value (quotes removed) into out. Returns 1 if found. */
static int ini_get(const char *file, const char *section, const char *key, char *out, size_t outsz)
{
    char *path = unix_path(file), *text = read_all(path), *line, *save = NULL;
    int in = 0, found = 0;
    free(path);
    if (!text) return 0;
    for (line = strtok_r(text, "\r\n", &save); line; line = strtok_r(NULL, "\r\n", &save)) {
        char *l = trim(line), *eq;
        if (*l == '[') {
            char *end = strchr(l, ']');
            if (end) *end = 0;
            in = strcasecmp(trim(l + 1), section) == 0;
        } else if (in && (eq = strchr(l, '=')) != NULL) {
            char *v;
            *eq = 0;
            if (strcasecmp(trim(l), key) != 0) continue;
            v = trim(eq + 1);
            size_t n = strlen(v);
            if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) { v[n - 1] = 0; v++; }
            snprintf(out, outsz, "%s", v);
            found = 1;
            break;
        }
    }
    free(text);
    return found;
}

/* UTF-16 (Mono's CharSet.Unicode) to UTF-8 and back; strings here are short settings. */
static char *from_utf16(const uint16_t *w)
{
    size_t n = 0, i = 0;
    char *s;
    if (!w) return NULL;
    while (w[n]) n++;
    s = malloc(n * 4 + 1);
    for (size_t k = 0; k < n; k++) {
        uint32_t c = w[k];
        if (c >= 0xD800 && c < 0xDC00 && k + 1 < n && w[k + 1] >= 0xDC00 && w[k + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (w[++k] - 0xDC00);
        if (c < 0x80) s[i++] = (char)c;
        else if (c < 0x800) { s[i++] = 0xC0 | (c >> 6); s[i++] = 0x80 | (c & 0x3F); }
        else if (c < 0x10000) { s[i++] = 0xE0 | (c >> 12); s[i++] = 0x80 | ((c >> 6) & 0x3F); s[i++] = 0x80 | (c & 0x3F); }
        else { s[i++] = 0xF0 | (c >> 18); s[i++] = 0x80 | ((c >> 12) & 0x3F); s[i++] = 0x80 | ((c >> 6) & 0x3F); s[i++] = 0x80 | (c & 0x3F); }
    }
    s[i] = 0;
    return s;
}

/* Copies UTF-8 s into w (size units with the terminator); returns the units written. */
static uint32_t to_utf16(const char *s, uint16_t *w, uint32_t size)
{
    const unsigned char *p = (const unsigned char *)s;
    uint32_t i = 0;
    if (size == 0) return 0;
    while (*p && i + 1 < size) {
        uint32_t c = *p++;
        if (c >= 0xF0) { c = (c & 7) << 18; c |= (*p++ & 0x3F) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xE0) { c = (c & 0xF) << 12; c |= (*p++ & 0x3F) << 6; c |= *p++ & 0x3F; }
        else if (c >= 0xC0) { c = (c & 0x1F) << 6; c |= *p++ & 0x3F; }
        if (c >= 0x10000) {
            if (i + 2 >= size) break;
            c -= 0x10000;
            w[i++] = 0xD800 + (c >> 10);
            c = 0xDC00 + (c & 0x3FF);
        }
        w[i++] = (uint16_t)c;
    }
    w[i] = 0;
    return i;
}

uint32_t GetPrivateProfileStringW(const uint16_t *section, const uint16_t *key, const uint16_t *def,
                                  uint16_t *ret, uint32_t size, const uint16_t *file)
{
    char *s = from_utf16(section), *k = from_utf16(key), *d = from_utf16(def), *f = from_utf16(file);
    char val[4096];
    uint32_t n;
    if (!(s && k && f && ini_get(f, s, k, val, sizeof val)))
        snprintf(val, sizeof val, "%s", d ? trim(d) : "");
    n = to_utf16(val, ret, size);
    free(s); free(k); free(d); free(f);
    return n;
}

uint32_t GetPrivateProfileString(const uint16_t *section, const uint16_t *key, const uint16_t *def,
                                 uint16_t *ret, uint32_t size, const uint16_t *file)
{
    return GetPrivateProfileStringW(section, key, def, ret, size, file);
}

/* The value's leading decimal number; the default when the key is missing or empty. */
uint32_t GetPrivateProfileIntA(const char *section, const char *key, int def, const char *file)
{
    char val[4096];
    if (!section || !key || !file || !ini_get(file, section, key, val, sizeof val) || !*val)
        return (uint32_t)def;
    return (uint32_t)strtol(val, NULL, 10);
}

/* Sets key=value in [section], adding the section, key or file as needed. */
int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char *path, *text, *out, *line, *next;
    size_t cap;
    int in = 0, done = 0;
    FILE *fp;
    if (!section || !key || !value || !file) return 0;
    path = unix_path(file);
    text = read_all(path);
    if (!text) text = strdup("");
    cap = strlen(text) + strlen(section) + strlen(key) + strlen(value) + 16;
    out = calloc(cap, 1);
    for (line = text; *line; line = next) {
        char copy[4096], *l, *eq;
        size_t len = strcspn(line, "\n");
        next = line + len + (line[len] == '\n');
        snprintf(copy, sizeof copy, "%.*s", (int)len, line);
        l = trim(copy);
        if (*l == '[') {
            char *end = strchr(l, ']');
            if (in && !done) { sprintf(out + strlen(out), "%s=%s\n", key, value); done = 1; }
            if (end) *end = 0;
            in = strcasecmp(trim(l + 1), section) == 0;
        } else if (in && !done && (eq = strchr(l, '=')) != NULL) {
            *eq = 0;
            if (strcasecmp(trim(l), key) == 0) {
                sprintf(out + strlen(out), "%s=%s\n", key, value);
                done = 1;
                continue;
            }
        }
        strncat(out, line, next - line);
        if (line[len] != '\n') strcat(out, "\n");
    }
    if (!done) {
        if (!in) sprintf(out + strlen(out), "[%s]\n", section);
        sprintf(out + strlen(out), "%s=%s\n", key, value);
    }
    fp = fopen(path, "wb");
    if (fp) { fputs(out, fp); fclose(fp); }
    free(path); free(text); free(out);
    return fp != NULL;
}

/* Milliseconds since the system started. */
uint32_t GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (uint32_t)(ts.tv_sec * 1000u + ts.tv_nsec / 1000000);
}
