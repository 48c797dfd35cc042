/*
 * Stand-in for the two Windows profile (INI file) functions of kernel32.dll that Funzioni.vb
 * declares: GetPrivateProfileString and WritePrivateProfileString. There are no Windows DLLs
 * here; Mono looks kernel32's functions up in its own process, so this small library is loaded
 * with LD_PRELOAD (see README.md). It keeps the Windows rules the program relies on: sections and
 * keys match without regard to case, the default is copied when the key is missing, a write
 * creates the file, section or key and keeps every other line, and the count of characters
 * copied is returned. Backslashes in a path are read as '/'.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* Reads the whole file into lines; returns the count, or -1 when it cannot be opened. */
static int read_lines(const char *path, char ***lines, int *crlf)
{
    FILE *f = fopen(path, "rb");
    char buf[4096];
    int n = 0, cap = 16;
    if (!f)
        return -1;
    *lines = malloc(cap * sizeof(char *));
    *crlf = 0;
    while (fgets(buf, sizeof buf, f)) {
        size_t len = strlen(buf);
        while (len && (buf[len - 1] == '\n' || buf[len - 1] == '\r')) {
            if (buf[len - 1] == '\r')
                *crlf = 1;
            buf[--len] = '\0';
        }
        if (n == cap)
            *lines = realloc(*lines, (cap *= 2) * sizeof(char *));
        (*lines)[n++] = strdup(buf);
    }
    fclose(f);
    return n;
}

/* Whether line is "[section]"; whether it is "key=..." with its value in *value. */
static int is_section(const char *line, const char *section)
{
    char *copy = strdup(line), *t = trim(copy);
    size_t len = strlen(t);
    int match = len >= 2 && t[0] == '[' && t[len - 1] == ']';
    if (match && section) {
        t[len - 1] = '\0';
        match = strcasecmp(trim(t + 1), section) == 0;
    }
    free(copy);
    return match;
}

static int is_key(const char *line, const char *key, char **value)
{
    char *copy = strdup(line), *eq = strchr(copy, '=');
    int match = 0;
    if (eq) {
        *eq = '\0';
        match = strcasecmp(trim(copy), key) == 0;
        if (match && value)
            *value = strdup(trim(eq + 1));
    }
    free(copy);
    return match;
}

static void free_lines(char **lines, int n)
{
    while (n > 0)
        free(lines[--n]);
    free(lines);
}

static unsigned copy_out(const char *value, char *buffer, unsigned size)
{
    size_t len = strlen(value);
    if (size == 0)
        return 0;
    if (len > size - 1)
        len = size - 1;
    memcpy(buffer, value, len);
    buffer[len] = '\0';
    return (unsigned)len;
}

unsigned GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                  char *buffer, unsigned size, const char *file)
{
    char **lines, *path = unix_path(file), *value = NULL;
    int crlf, n = read_lines(path, &lines, &crlf), i, inside = 0;
    unsigned copied;
    char *fallback = strdup(def ? def : ""), *t;
    free(path);
    for (i = 0; i < n && !value; i++) {
        if (is_section(lines[i], NULL))
            inside = is_section(lines[i], section);
        else if (inside)
            is_key(lines[i], key, &value);
    }
    if (n >= 0)
        free_lines(lines, n);
    if (value) {
        t = value;
        size_t len = strlen(t);
        if (len >= 2 && (t[0] == '"' || t[0] == '\'') && t[len - 1] == t[0]) {
            t[len - 1] = '\0';
            t++;
        }
        copied = copy_out(t, buffer, size);
        free(value);
    } else {
        copied = copy_out(trim(fallback), buffer, size);
    }
    free(fallback);
    return copied;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char **lines = NULL, *path = unix_path(file);
    int crlf = 1, n = read_lines(path, &lines, &crlf), i, inside = 0, found = -1, last = -1;
    const char *eol;
    FILE *f;
    if (n < 0) {
        n = 0;
        lines = NULL;
    }
    eol = crlf ? "\r\n" : "\n";
    for (i = 0; i < n; i++) {
        if (is_section(lines[i], NULL)) {
            inside = is_section(lines[i], section);
            if (inside)
                last = i;
        } else if (inside) {
            if (lines[i][0])
                last = i;
            if (found < 0 && key && is_key(lines[i], key, NULL))
                found = i;
        }
    }
    f = fopen(path, "wb");
    free(path);
    if (!f) {
        free_lines(lines, n);
        return 0;
    }
    for (i = 0; i < n; i++) {
        if (i == found) {
            if (value)
                fprintf(f, "%s=%s%s", key, value, eol);
        } else {
            fprintf(f, "%s%s", lines[i], eol);
        }
        if (i == last && found < 0 && key && value)
            fprintf(f, "%s=%s%s", key, value, eol);
    }
    if (last < 0 && key && value)
        fprintf(f, "[%s]%s%s=%s%s", section, eol, key, value, eol);
    fclose(f);
    free_lines(lines, n);
    return 1;
}

/* The same functions under the names a caller may bind without the ANSI suffix. */
unsigned GetPrivateProfileString(const char *section, const char *key, const char *def,
                                 char *buffer, unsigned size, const char *file)
{
    return GetPrivateProfileStringA(section, key, def, buffer, size, file);
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file)
{
    return WritePrivateProfileStringA(section, key, value, file);
}
