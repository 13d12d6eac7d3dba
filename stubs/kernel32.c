/*
 * Stand-in for the two ini-file functions of Windows' kernel32.dll, for Mono on Linux.
 * The build compiles it to libkernel32.so beside the program, where Mono finds it for
 * `Declare ... Lib "kernel32"`. Sections and keys match without regard to case, as on Windows;
 * a missing file, section or key gives the default; writing replaces the key's value or adds the
 * key (and its section) and keeps every other line of the file.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

#define LINE_MAX_LEN 4096

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* 1 when the line is "[section]" for the given name */
static int is_section(const char *line, const char *section)
{
    char buf[LINE_MAX_LEN], *s, *close;
    strncpy(buf, line, sizeof buf - 1);
    buf[sizeof buf - 1] = '\0';
    s = trim(buf);
    if (*s != '[' || (close = strchr(s, ']')) == NULL) return 0;
    *close = '\0';
    return section == NULL || strcasecmp(trim(s + 1), section) == 0;
}

/* the value when the line is "key=value" for the given key, else NULL; the line is changed */
static char *key_value(char *line, const char *key)
{
    char *eq = strchr(line, '=');
    if (eq == NULL) return NULL;
    *eq = '\0';
    if (strcasecmp(trim(line), key) != 0) { *eq = '='; return NULL; }
    return trim(eq + 1);
}

unsigned int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                      char *ret, unsigned int size, const char *path)
{
    char line[LINE_MAX_LEN], *value = NULL;
    int in_section = 0;
    FILE *f = path ? fopen(path, "r") : NULL;
    if (size == 0) return 0;
    if (f != NULL) {
        while (value == NULL && fgets(line, sizeof line, f) != NULL) {
            if (is_section(line, NULL)) in_section = is_section(line, section);
            else if (in_section) value = key_value(line, key);
        }
        fclose(f);
    }
    if (value == NULL) value = (char *)(def ? def : "");
    strncpy(ret, value, size - 1);
    ret[size - 1] = '\0';
    return (unsigned int)strlen(ret);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *path)
{
    char line[LINE_MAX_LEN], copy[LINE_MAX_LEN];
    char *text = NULL;
    size_t len = 0, cap = 0, n;
    long at = -1;                /* where the key's line goes: its old place, else the section's end */
    int in_section = 0, found = 0, ok;
    FILE *f;
    if (path == NULL || section == NULL || key == NULL || value == NULL) return 0;

    if ((f = fopen(path, "r")) != NULL) {
        while (fgets(line, sizeof line, f) != NULL) {
            strcpy(copy, line);
            if (is_section(line, NULL)) {
                in_section = is_section(line, section);
            } else if (in_section && key_value(copy, key) != NULL) {
                at = (long)len;
                found = 1;
                continue;
            }
            n = strlen(line);
            if (len + n + 2 > cap) text = realloc(text, cap = (len + n + 2) * 2);
            memcpy(text + len, line, n);
            len += n;
            if (line[n - 1] != '\n') text[len++] = '\n';
            if (in_section && !found && *trim(copy) != '\0') at = (long)len;
        }
        fclose(f);
    }

    if ((f = fopen(path, "w")) == NULL) { free(text); return 0; }
    if (at < 0) {
        if (len > 0) fwrite(text, 1, len, f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, value);
    } else {
        fwrite(text, 1, (size_t)at, f);
        fprintf(f, "%s=%s\n", key, value);
        fwrite(text + at, 1, len - (size_t)at, f);
    }
    ok = fclose(f) == 0;
    free(text);
    return ok;
}
