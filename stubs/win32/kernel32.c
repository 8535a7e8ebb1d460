/* Stand-in for the Windows kernel32.dll INI-file functions that clsINI_RW calls
 * (Get/WritePrivateProfile...A), working on real INI files. Built as libkernel32.so,
 * which Mono loads for Lib "kernel32". */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define MAXLINES 4096

typedef struct { char *l[MAXLINES]; int n; } ini_t;

static void ini_read(ini_t *ini, const char *file) {
    char buf[4096];
    FILE *f = fopen(file, "r");
    ini->n = 0;
    if (!f) return;
    while (ini->n < MAXLINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        ini->l[ini->n++] = strdup(buf);
    }
    fclose(f);
}

static int ini_write(ini_t *ini, const char *file) {
    FILE *f = fopen(file, "w");
    int i;
    if (!f) return 0;
    for (i = 0; i < ini->n; i++) fprintf(f, "%s\n", ini->l[i]);
    fclose(f);
    return 1;
}

static void ini_free(ini_t *ini) { while (ini->n > 0) free(ini->l[--ini->n]); }

static char *trim(char *s) {
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* The section name of a "[name]" line, or NULL. */
static int section_is(const char *line, const char *name) {
    char tmp[4096], *t, *e;
    strncpy(tmp, line, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
    t = trim(tmp);
    if (*t != '[' || !(e = strchr(t, ']'))) return 0;
    *e = 0;
    return name == NULL || strcasecmp(trim(t + 1), name) == 0;
}

/* Index of the section's header line, or -1; *end gets the index after its last line. */
static int find_section(ini_t *ini, const char *name, int *end) {
    int i, j;
    for (i = 0; i < ini->n; i++)
        if (section_is(ini->l[i], name)) {
            for (j = i + 1; j < ini->n && !section_is(ini->l[j], NULL); j++) ;
            *end = j;
            return i;
        }
    return -1;
}

/* Splits a "key=value" line; returns 0 for other lines. */
static int split(const char *line, char *key, char *val) {
    char tmp[4096], *eq;
    strncpy(tmp, line, sizeof tmp - 1); tmp[sizeof tmp - 1] = 0;
    if (!(eq = strchr(tmp, '=')) || *trim(tmp) == ';') return 0;
    *eq = 0;
    strcpy(key, trim(tmp));
    strcpy(val, trim(eq + 1));
    return 1;
}

static void insert(ini_t *ini, int at, const char *line) {
    if (ini->n >= MAXLINES) return;
    memmove(&ini->l[at + 1], &ini->l[at], (ini->n - at) * sizeof(char *));
    ini->l[at] = strdup(line);
    ini->n++;
}

static void erase(ini_t *ini, int at, int count) {
    int i;
    for (i = at; i < at + count; i++) free(ini->l[i]);
    memmove(&ini->l[at], &ini->l[at + count], (ini->n - at - count) * sizeof(char *));
    ini->n -= count;
}

/* Copies a list of NUL-terminated strings; Windows answers size - 2 when it does not fit. */
static int copy_list(char *buf, int size, char **items, int count) {
    int pos = 0, i, len;
    for (i = 0; i < count; i++) {
        len = strlen(items[i]) + 1;
        if (pos + len + 1 > size) {
            if (size >= 2) { buf[size - 2] = 0; buf[size - 1] = 0; }
            return size > 2 ? size - 2 : 0;
        }
        memcpy(buf + pos, items[i], len);
        pos += len;
    }
    if (size > 0) buf[pos < size ? pos : size - 1] = 0;
    return pos;
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file) {
    ini_t ini; int s, e, i, n; char k[4096], v[4096];
    const char *res = def ? def : "";
    if (size <= 0) return 0;
    ini_read(&ini, file);
    if ((s = find_section(&ini, app, &e)) >= 0)
        for (i = s + 1; i < e; i++)
            if (split(ini.l[i], k, v) && strcasecmp(k, key) == 0) { res = v; break; }
    n = strlen(res);
    if (n > size - 1) n = size - 1;
    memcpy(buf, res, n);
    buf[n] = 0;
    ini_free(&ini);
    return n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *val, const char *file) {
    ini_t ini; int s, e, i, ok; char k[4096], v[4096], line[8192];
    if (!app || !file) return 0;
    ini_read(&ini, file);
    s = find_section(&ini, app, &e);
    if (!key) {                                   /* deletes the whole section */
        if (s >= 0) erase(&ini, s, e - s);
    } else {
        if (s < 0 && val) {
            snprintf(line, sizeof line, "[%s]", app);
            insert(&ini, ini.n, line);
            s = ini.n - 1; e = ini.n;
        }
        for (i = s + 1; s >= 0 && i < e; i++)
            if (split(ini.l[i], k, v) && strcasecmp(k, key) == 0) break;
        if (s >= 0 && i < e) erase(&ini, i, 1);   /* the old line goes, the new one takes its place */
        if (val) {
            snprintf(line, sizeof line, "%s=%s", key, val);
            insert(&ini, s >= 0 && i < e ? i : e, line);
        }
    }
    ok = ini_write(&ini, file);
    ini_free(&ini);
    return ok;
}

int WritePrivateProfileSectionA(const char *app, const char *data, const char *file) {
    ini_t ini; int s, e, ok; char line[4096];
    if (!app || !file) return 0;
    ini_read(&ini, file);
    s = find_section(&ini, app, &e);
    if (s < 0) {
        snprintf(line, sizeof line, "[%s]", app);
        insert(&ini, ini.n, line);
        s = ini.n - 1; e = ini.n;
    }
    erase(&ini, s + 1, e - s - 1);               /* the section gets exactly the given lines */
    for (e = s + 1; data && *data; data += strlen(data) + 1) insert(&ini, e++, data);
    ok = ini_write(&ini, file);
    ini_free(&ini);
    return ok;
}

int GetPrivateProfileSectionA(const char *app, char *buf, int size, const char *file) {
    ini_t ini; int s, e, i, n = 0, r; char *items[MAXLINES], k[4096], v[4096];
    ini_read(&ini, file);
    if ((s = find_section(&ini, app, &e)) >= 0)
        for (i = s + 1; i < e; i++)
            if (split(ini.l[i], k, v)) items[n++] = ini.l[i];
    r = copy_list(buf, size, items, n);
    ini_free(&ini);
    return r;
}

int GetPrivateProfileSectionNamesA(char *buf, int size, const char *file) {
    ini_t ini; int i, n = 0, r; char *items[MAXLINES], *t, *b;
    ini_read(&ini, file);
    for (i = 0; i < ini.n; i++)
        if (section_is(ini.l[i], NULL)) {
            t = strchr(ini.l[i], '[') + 1;
            b = strchr(t, ']'); *b = 0;
            items[n++] = trim(t);
        }
    r = copy_list(buf, size, items, n);
    ini_free(&ini);
    return r;
}
