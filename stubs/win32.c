/* Stand-in for the Windows DLLs the program calls (kernel32, user32, shell32, comctl32), mapped
 * to this library by <dllmap> in src/App.config. It holds only the functions the code calls:
 * INI files as Windows reads and writes them, a fixed drive, the folder of the Notepad stand-in,
 * a ShellExecute that prints what it was asked to open, and a plain desktop cursor that hands out
 * handles. It is built into the program's folder by the build. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>
#include <libgen.h>
#include <unistd.h>

#define MAX_LINES 100000

typedef struct { char *lines[MAX_LINES]; int count; } ini_t;

/* A Windows path: "\" is read as "/". The result is a new string. */
static char *unix_path(const char *path) {
    char *p = strdup(path ? path : ""), *c;
    for (c = p; *c; c++) if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s) {
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static void ini_load(ini_t *ini, const char *file) {
    char *path = unix_path(file), buf[65536];
    FILE *f = fopen(path, "r");
    ini->count = 0;
    free(path);
    if (!f) return;
    while (ini->count < MAX_LINES && fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        ini->lines[ini->count++] = strdup(buf);
    }
    fclose(f);
}

static int ini_save(ini_t *ini, const char *file) {
    char *path = unix_path(file);
    FILE *f = fopen(path, "w");
    int i;
    free(path);
    if (!f) return 0;
    for (i = 0; i < ini->count; i++) fprintf(f, "%s\n", ini->lines[i]);
    fclose(f);
    return 1;
}

static void ini_free(ini_t *ini) {
    int i;
    for (i = 0; i < ini->count; i++) free(ini->lines[i]);
    ini->count = 0;
}

/* Copies the name of a "[section]" line into name (size bytes); 0 when the line is no header. */
static int section_name(const char *line, char *name, size_t size) {
    const char *s = line, *e;
    while (isspace((unsigned char)*s)) s++;
    if (*s != '[' || !(e = strchr(s, ']'))) return 0;
    snprintf(name, size, "%.*s", (int)(e - s - 1), s + 1);
    return 1;
}

/* The index of the header of section app (matched without case), or -1. */
static int find_section(ini_t *ini, const char *app) {
    char name[4096];
    int i;
    for (i = 0; i < ini->count; i++)
        if (section_name(ini->lines[i], name, sizeof name) && !strcasecmp(trim(name), app)) return i;
    return -1;
}

/* Copies the key of a "key=value" line into key; returns its value, or NULL. */
static char *split_key(const char *line, char *key, size_t size) {
    const char *eq = strchr(line, '=');
    if (!eq) return NULL;
    snprintf(key, size, "%.*s", (int)(eq - line), line);
    return (char *)eq + 1;
}

/* The index of the line of key in the section starting at sec, or -1; *end gets the index after
 * the section's last line. */
static int find_key(ini_t *ini, int sec, const char *key, int *end) {
    char name[4096], k[4096];
    int i, found = -1;
    for (i = sec + 1; i < ini->count && !section_name(ini->lines[i], name, sizeof name); i++)
        if (found < 0 && key && split_key(ini->lines[i], k, sizeof k) && !strcasecmp(trim(k), key)) found = i;
    *end = i;
    return found;
}

/* The count of characters in the first n bytes of UTF-8 text, the "ANSI" text of Mono. */
static int chars(const char *text, int n) {
    int i, count = 0;
    for (i = 0; i < n; i++) if (((unsigned char)text[i] & 0xC0) != 0x80) count++;
    return count;
}

/* Copies value into buf (size bytes), cut before a character that does not fit; returns the
 * count of characters copied. */
static int copy_out(char *buf, int size, const char *value) {
    int n = (int)strlen(value);
    if (size <= 0) return 0;
    if (n > size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)value[n] & 0xC0) == 0x80) n--;
    }
    memcpy(buf, value, n);
    buf[n] = 0;
    return chars(buf, n);
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file) {
    ini_t *ini = malloc(sizeof(ini_t));
    char k[4096], *value, *d = strdup(def ? def : "");
    int sec, line, end, n = 0;
    ini_load(ini, file);
    sec = app ? find_section(ini, app) : -1;
    if (!key) {
        /* Key names of the section, each ending in NUL, and one more NUL after the last. */
        if (sec >= 0) {
            find_key(ini, sec, NULL, &end);
            for (line = sec + 1; line < end; line++) {
                if (!split_key(ini->lines[line], k, sizeof k)) continue;
                value = trim(k);
                if ((int)strlen(value) + 2 > size - n) break;
                strcpy(buf + n, value);
                n += (int)strlen(value) + 1;
            }
        }
        if (size > n) buf[n] = 0;
        if (size > n + 1 && n == 0) buf[1] = 0;
        n = chars(buf, n);
    } else {
        line = sec >= 0 ? find_key(ini, sec, key, &end) : -1;
        value = line >= 0 ? trim(split_key(ini->lines[line], k, sizeof k)) : trim(d);
        n = copy_out(buf, size, value);
    }
    free(d);
    ini_free(ini);
    free(ini);
    return n;
}

int GetPrivateProfileIntA(const char *app, const char *key, int def, const char *file) {
    char buf[64];
    if (GetPrivateProfileStringA(app, key, "", buf, sizeof buf, file) == 0) return def;
    return atoi(buf);
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file) {
    ini_t *ini = malloc(sizeof(ini_t));
    int sec, line, end, i, ok;
    char *text = NULL;
    ini_load(ini, file);
    sec = find_section(ini, app);
    if (!key) {
        /* A null key deletes the whole section. */
        if (sec >= 0) {
            find_key(ini, sec, NULL, &end);
            for (i = sec; i < end; i++) free(ini->lines[i]);
            memmove(ini->lines + sec, ini->lines + end, (ini->count - end) * sizeof(char *));
            ini->count -= end - sec;
        }
    } else {
        if (sec < 0 && value) {
            if (ini->count + 2 > MAX_LINES) goto done;
            if (asprintf(&text, "[%s]", app) < 0) goto done;
            ini->lines[ini->count++] = text;
            sec = ini->count - 1;
        }
        if (sec >= 0) {
            line = find_key(ini, sec, key, &end);
            if (!value) {
                /* A null value deletes the key. */
                if (line >= 0) {
                    free(ini->lines[line]);
                    memmove(ini->lines + line, ini->lines + line + 1, (ini->count - line - 1) * sizeof(char *));
                    ini->count--;
                }
            } else if (asprintf(&text, "%s=%s", key, value) >= 0) {
                if (line >= 0) {
                    free(ini->lines[line]);
                    ini->lines[line] = text;
                } else if (ini->count < MAX_LINES) {
                    /* A new key goes after the section's last non-empty line. */
                    while (end > sec + 1 && !*trim(ini->lines[end - 1])) end--;
                    memmove(ini->lines + end + 1, ini->lines + end, (ini->count - end) * sizeof(char *));
                    ini->lines[end] = text;
                    ini->count++;
                }
            }
        }
    }
done:
    ok = ini_save(ini, file);
    ini_free(ini);
    free(ini);
    return ok;
}

/* Every drive is a fixed disk (DRIVE_FIXED). */
int GetDriveTypeA(const char *root) { (void)root; return 3; }

/* The "Windows folder" is the folder of this library, where the Notepad stand-in lies. */
int GetWindowsDirectoryA(char *buf, int size) {
    Dl_info info;
    char *path;
    int n;
    if (!dladdr((void *)GetWindowsDirectoryA, &info) || !info.dli_fname) return 0;
    path = strdup(info.dli_fname);
    n = copy_out(buf, size, dirname(path));
    free(path);
    return n;
}

int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show) {
    (void)hwnd; (void)dir; (void)show;
    printf("ShellExecute: %s %s %s\n", op ? op : "open", file ? file : "", params ? params : "");
    fflush(stdout);
    return 42;
}

void SHChangeNotify(int event, int flags, int item1, int item2) { (void)event; (void)flags; (void)item1; (void)item2; }

/* The desktop's cursor: handles name cursor files; 1 is the arrow the desktop starts with. */
#define MAX_CURSORS 1024
static char *cursor_files[MAX_CURSORS] = { NULL, "arrow" };
static int cursor_count = 2, system_cursor = 1;

static int new_cursor(const char *name) {
    if (cursor_count >= MAX_CURSORS) return 0;
    cursor_files[cursor_count] = strdup(name);
    return cursor_count++;
}

int GetCursor(void) { return system_cursor; }

int CopyIcon(int cursor) {
    return cursor > 0 && cursor < cursor_count ? new_cursor(cursor_files[cursor]) : 0;
}

/* A handle only for a file that exists. */
long LoadCursorFromFileA(const char *file) {
    char *path = unix_path(file);
    long handle = access(path, R_OK) == 0 ? new_cursor(path) : 0;
    free(path);
    return handle;
}

int SetSystemCursor(int cursor, int id) {
    if (cursor <= 0 || cursor >= cursor_count) return 0;
    system_cursor = cursor;
    printf("SetSystemCursor %d: %s\n", id, cursor_files[cursor]);
    fflush(stdout);
    return 1;
}
