/* Stand-in for the Windows calls the program declares (kernel32 INI functions, user32
 * FindWindow/SetForegroundWindow), built by the build with gcc where the OS is not Windows and
 * mapped to kernel32.dll/user32.dll by the dllmap in stubs/app.config.
 * INI files as Windows treats them: section and key matched without case, values trimmed,
 * file/section/key created on write, a NULL value deletes the key, a NULL key the section;
 * '\' in a path is a separator. Mono hands strings as UTF-8. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#define EXPORT __attribute__((visibility("default")))

/* Mono copies a ByVal String back as many bytes as the string had UTF-16 units: cut the
 * buffer at the last whole character before that point, so the copy stays valid UTF-8. */
static void fix_copyback(const char *cs) {
    char *s = (char *)cs;
    size_t len, units = 0, b;
    if (!s) return;
    len = strlen(s);
    for (const unsigned char *p = (const unsigned char *)s; *p; p++)
        if ((*p & 0xC0) != 0x80) units += ((*p & 0xF8) == 0xF0) ? 2 : 1;
    if (units >= len) return;
    b = units;
    while (b > 0 && (((unsigned char)s[b]) & 0xC0) == 0x80) b--;
    memset(s + b, 0, units - b);
}

static char *map_path(const char *p) {
    char *r = strdup(p);
    for (char *q = r; *q; q++) if (*q == '\\') *q = '/';
    return r;
}

/* The file as lines (without line ends); NULL-terminated array. */
typedef struct { char **line; int count; int crlf; int bom; } ini_t;

static void ini_read(const char *file, ini_t *ini) {
    char *path = map_path(file), *data = NULL, *p;
    FILE *f = fopen(path, "rb");
    long size = 0;
    memset(ini, 0, sizeof(*ini));
    ini->crlf = 1;
    free(path);
    if (!f) return;
    fseek(f, 0, SEEK_END); size = ftell(f); fseek(f, 0, SEEK_SET);
    data = calloc(size + 1, 1);
    if (fread(data, 1, size, f) != (size_t)size) size = 0;
    fclose(f);
    data[size] = 0;
    p = data;
    if (size >= 3 && memcmp(p, "\xEF\xBB\xBF", 3) == 0) { ini->bom = 1; p += 3; }
    ini->crlf = strstr(p, "\r\n") != NULL || strchr(p, '\n') == NULL;
    ini->line = calloc(size + 2, sizeof(char *));
    while (*p) {
        size_t n = strcspn(p, "\r\n");
        ini->line[ini->count++] = strndup(p, n);
        p += n;
        if (*p == '\r') p++;
        if (*p == '\n') p++;
    }
    free(data);
}

static int ini_write(const char *file, ini_t *ini) {
    char *path = map_path(file);
    FILE *f = fopen(path, "wb");
    free(path);
    if (!f) return 0;
    if (ini->bom) fputs("\xEF\xBB\xBF", f);
    for (int i = 0; i < ini->count; i++) {
        if (!ini->line[i]) continue;
        fputs(ini->line[i], f);
        fputs(ini->crlf ? "\r\n" : "\n", f);
    }
    return fclose(f) == 0;
}

static void ini_free(ini_t *ini) {
    for (int i = 0; i < ini->count; i++) free(ini->line[i]);
    free(ini->line);
}

/* Compares s[0..n) trimmed with name, without case. */
static int same(const char *s, size_t n, const char *name) {
    while (n && isspace((unsigned char)*s)) { s++; n--; }
    while (n && isspace((unsigned char)s[n - 1])) n--;
    return strlen(name) == n && strncasecmp(s, name, n) == 0;
}

/* Line index of "[section]", or -1. */
static int find_section(ini_t *ini, const char *app) {
    for (int i = 0; i < ini->count; i++) {
        const char *l = ini->line[i], *e;
        while (isspace((unsigned char)*l)) l++;
        if (*l == '[' && (e = strchr(l, ']')) && same(l + 1, e - l - 1, app)) return i;
    }
    return -1;
}

/* Line index of "key=" inside the section that starts at sec, or -1; *last = last non-blank line. */
static int find_key(ini_t *ini, int sec, const char *key, int *last) {
    int found = -1;
    *last = sec;
    for (int i = sec + 1; i < ini->count; i++) {
        const char *l = ini->line[i], *eq;
        while (isspace((unsigned char)*l)) l++;
        if (*l == '[') break;
        if (*l) *last = i;
        if (*l == ';' || !(eq = strchr(l, '='))) continue;
        if (found < 0 && same(l, eq - l, key)) found = i;
    }
    return found;
}

EXPORT int GetPrivateProfileString(const char *app, const char *key, const char *def,
                                   char *buf, int size, const char *file) {
    ini_t ini;
    char value[4096];
    int sec, k, last;
    size_t n;
    snprintf(value, sizeof value, "%s", def ? def : "");
    n = strlen(value);
    while (n && value[n - 1] == ' ') value[--n] = 0;
    ini_read(file, &ini);
    if (app && key && (sec = find_section(&ini, app)) >= 0 && (k = find_key(&ini, sec, key, &last)) >= 0) {
        const char *v = strchr(ini.line[k], '=') + 1;
        while (isspace((unsigned char)*v)) v++;
        snprintf(value, sizeof value, "%s", v);
        n = strlen(value);
        while (n && isspace((unsigned char)value[n - 1])) value[--n] = 0;
        if (n >= 2 && (value[0] == '"' || value[0] == '\'') && value[n - 1] == value[0]) {
            memmove(value, value + 1, n - 2);
            value[n - 2] = 0;
        }
    }
    ini_free(&ini);
    n = strlen(value);
    if (size <= 0) n = 0;
    else if (n > (size_t)size - 1) {
        n = size - 1;
        while (n > 0 && (((unsigned char)value[n]) & 0xC0) == 0x80) n--;
    }
    if (size > 0) { memcpy(buf, value, n); buf[n] = 0; }
    fix_copyback(app); fix_copyback(key); fix_copyback(def); fix_copyback(file);
    return (int)n;
}

EXPORT int GetPrivateProfileInt(const char *app, const char *key, int def, const char *file) {
    char buf[64];
    if (GetPrivateProfileString(app, key, "", buf, sizeof buf, file) == 0) return def;
    return (int)strtol(buf, NULL, 0);
}

EXPORT int WritePrivateProfileString(const char *app, const char *key, const char *val, const char *file) {
    ini_t ini;
    int sec, k, last, ok;
    char *entry;
    if (!app) return 0;
    ini_read(file, &ini);
    ini.line = realloc(ini.line, (ini.count + 3) * sizeof(char *));
    sec = find_section(&ini, app);
    if (!key) {                                   /* delete the section */
        if (sec >= 0) {
            find_key(&ini, sec, "", &last);
            for (int i = sec; i <= last; i++) { free(ini.line[i]); ini.line[i] = NULL; }
        }
    } else if (sec < 0) {                         /* new section at the end */
        if (val) {
            ini.line[ini.count] = malloc(strlen(app) + 3);
            sprintf(ini.line[ini.count++], "[%s]", app);
            ini.line[ini.count] = malloc(strlen(key) + strlen(val) + 2);
            sprintf(ini.line[ini.count++], "%s=%s", key, val);
        }
    } else if ((k = find_key(&ini, sec, key, &last)) >= 0) {
        if (val) {                                /* update, keeping the key's spelling */
            char *eq = strchr(ini.line[k], '=');
            entry = malloc((eq - ini.line[k]) + strlen(val) + 2);
            sprintf(entry, "%.*s=%s", (int)(eq - ini.line[k]), ini.line[k], val);
            free(ini.line[k]);
            ini.line[k] = entry;
        } else { free(ini.line[k]); ini.line[k] = NULL; }
    } else if (val) {                             /* new key after the section's last line */
        memmove(ini.line + last + 2, ini.line + last + 1, (ini.count - last - 1) * sizeof(char *));
        ini.line[last + 1] = malloc(strlen(key) + strlen(val) + 2);
        sprintf(ini.line[last + 1], "%s=%s", key, val);
        ini.count++;
    }
    ok = ini_write(file, &ini);
    ini_free(&ini);
    fix_copyback(app); fix_copyback(key); fix_copyback(file);
    return ok;
}

/* There are no other windows here: none is found, none comes to the front. */
EXPORT void *FindWindow(const char *cls, const char *title) { fix_copyback(title); (void)cls; return NULL; }
EXPORT int SetForegroundWindow(void *hwnd) { (void)hwnd; return 0; }
