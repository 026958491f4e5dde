/* Stand-in for Windows' Kernel32 INI functions (GetPrivateProfileString, WritePrivateProfileString) and
 * GetSystemDirectory/GetWindowsDirectory, with Windows' rules: sections and keys without case, spaces around keys
 * and values trimmed, the default when a key is missing, a NULL key or value deleting, the file made on the first
 * write, backslash paths. Built into bin/ as libKernel32.so and libkernel32.so; strings are UTF-8 (Mono's Auto). */
#include <ctype.h>
#include <dirent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef struct { char **lines; int count; } ini_t;

/* A Windows path as a path here: backslashes, a drive letter, doubled slashes, the name's case. */
static void local_path(const char *in, char *out, size_t size) {
    const char *p = in;
    size_t n = 0;
    if (strlen(p) >= 2 && p[1] == ':') p += 2;
    for (; *p && n + 1 < size; p++) {
        char c = (*p == '\\') ? '/' : *p;
        if (c == '/' && n > 0 && out[n - 1] == '/') continue;
        out[n++] = c;
    }
    out[n] = 0;
    struct stat st;
    if (stat(out, &st) == 0) return;
    char dir[4096];
    const char *slash = strrchr(out, '/');
    const char *name = slash ? slash + 1 : out;
    if (slash) { size_t l = (size_t)(slash - out); memcpy(dir, out, l); dir[l] = 0; if (l == 0) strcpy(dir, "/"); }
    else strcpy(dir, ".");
    DIR *d = opendir(dir);
    if (!d) return;
    struct dirent *e;
    while ((e = readdir(d)) != NULL) {
        if (strcasecmp(e->d_name, name) == 0) {
            snprintf(out, size, "%s%s%s", slash ? dir : "", slash ? (strcmp(dir, "/") == 0 ? "" : "/") : "", e->d_name);
            break;
        }
    }
    closedir(d);
}

static char *trim(char *s) {
    while (*s && isspace((unsigned char)*s)) s++;
    char *e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static void ini_load(const char *path, ini_t *ini) {
    ini->lines = NULL; ini->count = 0;
    FILE *f = fopen(path, "rb");
    if (!f) return;
    char buf[8192];
    while (fgets(buf, sizeof buf, f)) {
        size_t l = strlen(buf);
        while (l > 0 && (buf[l - 1] == '\n' || buf[l - 1] == '\r')) buf[--l] = 0;
        ini->lines = realloc(ini->lines, sizeof(char *) * (ini->count + 1));
        ini->lines[ini->count++] = strdup(buf);
    }
    fclose(f);
}

static void ini_free(ini_t *ini) {
    for (int i = 0; i < ini->count; i++) free(ini->lines[i]);
    free(ini->lines);
}

static int ini_save(const char *path, ini_t *ini) {
    FILE *f = fopen(path, "wb");
    if (!f) return 0;
    for (int i = 0; i < ini->count; i++) if (ini->lines[i]) fprintf(f, "%s\r\n", ini->lines[i]);
    fclose(f);
    return 1;
}

/* The section's name if the line is "[name]", else NULL (name written into buf). */
static const char *section_of(const char *line, char *buf, size_t size) {
    const char *s = line;
    while (isspace((unsigned char)*s)) s++;
    if (*s != '[') return NULL;
    const char *e = strchr(s, ']');
    if (!e) return NULL;
    size_t l = (size_t)(e - s - 1);
    if (l >= size) l = size - 1;
    memcpy(buf, s + 1, l); buf[l] = 0;
    return trim(buf);
}

/* The key of a "key=value" line (into buf) and its value, or NULL. */
static const char *key_of(const char *line, char *buf, size_t size, const char **value) {
    const char *eq = strchr(line, '=');
    if (!eq || line[0] == ';') return NULL;
    size_t l = (size_t)(eq - line);
    if (l >= size) l = size - 1;
    memcpy(buf, line, l); buf[l] = 0;
    *value = eq + 1;
    return trim(buf);
}

/* The characters (not bytes) of a UTF-8 text. */
static int chars(const char *s, int bytes) {
    int n = 0;
    for (int i = 0; i < bytes; i++) if (((unsigned char)s[i] & 0xC0) != 0x80) n++;
    return n;
}

/* Copies src into a buffer of size bytes, cut at a character's start; returns the characters copied, as Windows
 * counts them. Mono hands a ByVal String buffer back by its length in characters, so the bytes after the NUL stay. */
static int copy_out(char *dest, int size, const char *src) {
    if (!dest || size <= 0) return 0;
    int l = (int)strlen(src);
    if (l > size - 1) { l = size - 1; while (l > 0 && ((unsigned char)src[l] & 0xC0) == 0x80) l--; }
    memcpy(dest, src, (size_t)l);
    dest[l] = 0;
    return chars(dest, l);
}

/* Mono copies an input string back by its length in characters: its first bytes must then be whole characters,
 * so an accented input comes back with '?' for each character outside ASCII. */
static void hand_back(char *s) {
    if (!s) return;
    int bytes = (int)strlen(s), n = 0;
    for (int i = 0; i < bytes; i++) {
        unsigned char c = (unsigned char)s[i];
        if ((c & 0xC0) == 0x80) continue;
        s[n++] = c < 0x80 ? (char)c : '?';
    }
    if (n < bytes) s[n] = 0;
}

/* A list of names, each ending with NUL, the list with a second NUL. */
static int copy_list(char *dest, int size, char **names, int count) {
    int n = 0;
    if (!dest || size < 2) return 0;
    for (int i = 0; i < count; i++) {
        int l = (int)strlen(names[i]);
        if (n + l + 2 > size) { l = size - n - 2; if (l < 0) break; }
        memcpy(dest + n, names[i], (size_t)l);
        n += l;
        dest[n++] = 0;
    }
    dest[n] = 0;
    return chars(dest, n);
}

static int get_profile(const char *app, const char *key, const char *def, char *ret, int size, const char *file);

int GetPrivateProfileString(char *app, char *key, char *def, char *ret, int size, char *file) {
    int r = get_profile(app, key, def, ret, size, file);
    hand_back(app); hand_back(key); hand_back(def); hand_back(file);
    return r;
}

static int get_profile(const char *app, const char *key, const char *def, char *ret, int size, const char *file) {
    char path[4096], name[1024], kbuf[1024];
    ini_t ini;
    local_path(file ? file : "", path, sizeof path);
    ini_load(path, &ini);
    int in_section = 0, result = -1;
    char *names[4096]; int count = 0;
    for (int i = 0; i < ini.count && result < 0; i++) {
        const char *sec = section_of(ini.lines[i], name, sizeof name);
        if (sec) {
            if (!app) { if (count < 4096) names[count++] = strdup(sec); continue; }
            in_section = strcasecmp(sec, app) == 0;
            continue;
        }
        if (!app || !in_section) continue;
        const char *value;
        const char *k = key_of(ini.lines[i], kbuf, sizeof kbuf, &value);
        if (!k) continue;
        if (!key) { if (count < 4096) names[count++] = strdup(k); continue; }
        if (strcasecmp(k, key) == 0) {
            char *v = strdup(value), *t = trim(v);
            size_t l = strlen(t);
            if (l >= 2 && ((t[0] == '"' && t[l - 1] == '"') || (t[0] == '\'' && t[l - 1] == '\''))) { t[l - 1] = 0; t++; }
            result = copy_out(ret, size, t);
            free(v);
        }
    }
    if (!app || !key) {
        result = copy_list(ret, size, names, count);
        for (int i = 0; i < count; i++) free(names[i]);
    } else if (result < 0) {
        char *d = strdup(def ? def : ""), *e = d + strlen(d);
        while (e > d && e[-1] == ' ') *--e = 0;
        result = copy_out(ret, size, d);
        free(d);
    }
    ini_free(&ini);
    return result;
}

int GetPrivateProfileStringA(char *a, char *k, char *d, char *r, int s, char *f) {
    return GetPrivateProfileString(a, k, d, r, s, f);
}

static int write_profile(const char *app, const char *key, const char *value, const char *file);

int WritePrivateProfileString(char *app, char *key, char *value, char *file) {
    int r = write_profile(app, key, value, file);
    hand_back(app); hand_back(key); hand_back(value); hand_back(file);
    return r;
}

static int write_profile(const char *app, const char *key, const char *value, const char *file) {
    char path[4096], name[1024], kbuf[1024];
    ini_t ini;
    if (!app) return 0;
    local_path(file ? file : "", path, sizeof path);
    ini_load(path, &ini);
    int sec_start = -1, sec_end = ini.count, found = -1;
    for (int i = 0; i < ini.count; i++) {
        const char *sec = section_of(ini.lines[i], name, sizeof name);
        if (sec) {
            if (sec_start >= 0) { sec_end = i; break; }
            if (strcasecmp(sec, app) == 0) sec_start = i;
            continue;
        }
        if (sec_start < 0 || !key) continue;
        const char *v;
        const char *k = key_of(ini.lines[i], kbuf, sizeof kbuf, &v);
        if (k && strcasecmp(k, key) == 0 && found < 0) found = i;
    }
    if (!key) {                                   /* delete the whole section */
        if (sec_start >= 0) for (int i = sec_start; i < sec_end; i++) { free(ini.lines[i]); ini.lines[i] = NULL; }
    } else if (!value) {                          /* delete the key */
        if (found >= 0) { free(ini.lines[found]); ini.lines[found] = NULL; }
    } else {
        size_t l = strlen(key) + strlen(value) + 2;
        char *line = malloc(l);
        char *kcopy = strdup(key), *vcopy = strdup(value);
        snprintf(line, l, "%s=%s", trim(kcopy), trim(vcopy));
        free(kcopy); free(vcopy);
        if (found >= 0) { free(ini.lines[found]); ini.lines[found] = line; }
        else {
            int extra = sec_start >= 0 ? 1 : 2;
            ini.lines = realloc(ini.lines, sizeof(char *) * (ini.count + extra));
            if (sec_start < 0) {
                size_t sl = strlen(app) + 3;
                char *s = malloc(sl);
                snprintf(s, sl, "[%s]", app);
                ini.lines[ini.count++] = s;
                ini.lines[ini.count++] = line;
            } else {
                int at = sec_end;                 /* after the section's last non-empty line */
                while (at > sec_start + 1 && ini.lines[at - 1] && trim(ini.lines[at - 1])[0] == 0) at--;
                memmove(ini.lines + at + 1, ini.lines + at, sizeof(char *) * (size_t)(ini.count - at));
                ini.lines[at] = line;
                ini.count++;
            }
        }
    }
    int ok = ini_save(path, &ini);
    ini_free(&ini);
    return ok;
}

int WritePrivateProfileStringA(char *a, char *k, char *v, char *f) {
    return WritePrivateProfileString(a, k, v, f);
}

unsigned int GetSystemDirectoryA(char *buf, unsigned int size) { return copy_out(buf, (int)size, "C:\\Windows\\System32"); }
unsigned int GetSystemDirectory(char *buf, unsigned int size) { return GetSystemDirectoryA(buf, size); }
unsigned int GetWindowsDirectoryA(char *buf, unsigned int size) { return copy_out(buf, (int)size, "\\Windows"); }
unsigned int GetWindowsDirectory(char *buf, unsigned int size) { return GetWindowsDirectoryA(buf, size); }
