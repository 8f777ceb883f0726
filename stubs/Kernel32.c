/* Stand-in for Windows' Kernel32: only the two INI functions that Library's ProFile declares,
 * GetPrivateProfileStringA and WritePrivateProfileStringA, for running under Mono on Linux.
 * Built into stubs/libKernel32.so by the README's build command and found through
 * LD_LIBRARY_PATH. It works on a plain UTF-8 INI file of "[section]" and "key=value" lines;
 * names match without regard to case and "\" in a file name is a path separator. */
#define _GNU_SOURCE
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct { char **line; int n; } Ini;

static char *path_of(const char *file) {
    char *p = strdup(file), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static Ini load(const char *file) {
    Ini ini = {NULL, 0};
    char *p = path_of(file), *l = NULL;
    size_t cap = 0;
    ssize_t len;
    FILE *fp = fopen(p, "rb");
    free(p);
    if (!fp) return ini;
    while ((len = getline(&l, &cap, fp)) >= 0) {
        while (len && (l[len - 1] == '\n' || l[len - 1] == '\r')) l[--len] = 0;
        ini.line = realloc(ini.line, (ini.n + 1) * sizeof(char *));
        ini.line[ini.n++] = strdup(l);
    }
    free(l);
    fclose(fp);
    return ini;
}

static void drop(Ini *ini, int from, int to) {
    int i;
    for (i = from; i < to; i++) free(ini->line[i]);
    memmove(ini->line + from, ini->line + to, (ini->n - to) * sizeof(char *));
    ini->n -= to - from;
}

static void insert(Ini *ini, int at, char *line) {
    ini->line = realloc(ini->line, (ini->n + 1) * sizeof(char *));
    memmove(ini->line + at + 1, ini->line + at, (ini->n - at) * sizeof(char *));
    ini->line[at] = line;
    ini->n++;
}

static char *trimmed(const char *s, const char *e) {
    while (s < e && isspace((unsigned char)*s)) s++;
    while (e > s && isspace((unsigned char)e[-1])) e--;
    return strndup(s, e - s);
}

/* The name of a "[name]" line, else NULL. */
static char *section_of(const char *l) {
    const char *s = l + strspn(l, " \t"), *e = strchr(s, ']');
    return *s == '[' && e ? trimmed(s + 1, e) : NULL;
}

/* The key of a "key=value" line within a section, else NULL. */
static char *key_of(const char *l) {
    const char *e = strchr(l, '=');
    return e ? trimmed(l, e) : NULL;
}

/* Whether got (freed here) is name; a NULL name matches any. */
static int same(char *got, const char *name) {
    int r = got && (!name || !strcasecmp(got, name));
    free(got);
    return r;
}

/* The line of the section's header, or -1; *end is set to the line after the section. */
static int find_section(Ini *ini, const char *app, int *end) {
    int s, e;
    for (s = 0; s < ini->n && !same(section_of(ini->line[s]), app); s++) ;
    for (e = s + 1; e < ini->n && !same(section_of(ini->line[e]), NULL); e++) ;
    *end = e;
    return s < ini->n ? s : -1;
}

/* Mono copies each string argument back from its first Len(s) bytes: leave those bytes valid
 * UTF-8 by blanking a character that they would cut. */
static void fix(char *s) {
    size_t units = 0, n = s ? strlen(s) : 0, i;
    for (i = 0; i < n; i++)
        if (((unsigned char)s[i] & 0xC0) != 0x80) units += (unsigned char)s[i] >= 0xF0 ? 2 : 1;
    for (i = units; i < n && i > 0 && ((unsigned char)s[i] & 0xC0) == 0x80; i--) ;
    if (units < n) memset(s + i, ' ', units - i);
}

/* The length of s cut to at most max bytes, at a character's start. */
static size_t cut(const char *s, size_t len, size_t max) {
    if (len <= max) return len;
    while (max > 0 && ((unsigned char)s[max] & 0xC0) == 0x80) max--;
    return max;
}

int GetPrivateProfileStringA(char *app, char *key, char *def, char *ret, int size, char *file) {
    Ini ini = load(file);
    int e, i, s = app ? find_section(&ini, app, &e) : -1;
    size_t len = 0, n;
    char *list = malloc(1), *found = NULL, *name;

    if (app && key) {
        for (i = s + 1; s >= 0 && i < e && !found; i++)
            if (same(key_of(ini.line[i]), key)) found = trimmed(strchr(ini.line[i], '=') + 1, ini.line[i] + strlen(ini.line[i]));
        name = found ? found : def ? def : "";
        n = size > 0 ? cut(name, strlen(name), size - 1) : 0;
        if (size > 0) memcpy(ret, name, n), ret[n] = 0;
        free(found);
    } else {
        for (i = app ? s + 1 : 0; app ? s >= 0 && i < e : i < ini.n; i++) {
            name = app ? key_of(ini.line[i]) : section_of(ini.line[i]);
            if (!name) continue;
            list = realloc(list, len + strlen(name) + 2);
            strcpy(list + len, name);
            len += strlen(name) + 1;
            free(name);
        }
        list[len] = 0;
        /* A list ends with one more NUL; one that does not fit is cut, still ending so. */
        n = size > 1 ? (len + 1 <= (size_t)size ? len : cut(list, len, size - 2)) : 0;
        if (size > 1) memcpy(ret, list, n), ret[n] = 0, ret[n + (n < len)] = 0;
        if (n && n == len) n--;
    }
    free(list);
    drop(&ini, 0, ini.n);
    free(ini.line);
    fix(app), fix(key), fix(def), fix(file);
    return (int)n;
}

int WritePrivateProfileStringA(char *app, char *key, char *value, char *file) {
    Ini ini = load(file);
    int e, i, k = -1, s = app ? find_section(&ini, app, &e) : -1, ok;
    char *p, *line = NULL;
    FILE *fp;

    for (i = s + 1; s >= 0 && key && i < e && k < 0; i++)
        if (same(key_of(ini.line[i]), key)) k = i;
    if (app && key && value && asprintf(&line, "%s=%s", key, value) < 0) return 0;
    if (!key && s >= 0) drop(&ini, s, e);
    else if (!value && k >= 0) drop(&ini, k, k + 1);
    else if (line && k >= 0) free(ini.line[k]), ini.line[k] = line;
    else if (line && s >= 0) {
        while (e > s + 1 && !*(ini.line[e - 1] + strspn(ini.line[e - 1], " \t"))) e--;
        insert(&ini, e, line);
    } else if (line) {
        if (asprintf(&p, "[%s]", app) < 0) return 0;
        insert(&ini, ini.n, p);
        insert(&ini, ini.n, line);
    }
    p = path_of(file);
    fp = fopen(p, "wb");
    free(p);
    for (i = 0; fp && i < ini.n; i++) fprintf(fp, "%s\n", ini.line[i]);
    ok = fp && !fclose(fp);
    drop(&ini, 0, ini.n);
    free(ini.line);
    fix(app), fix(key), fix(value), fix(file);
    return ok;
}
