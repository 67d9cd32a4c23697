/* Stand-in for the two kernel32 functions the program calls: Windows INI files.
 * Section and key match without regard to case, values are trimmed, "\" in a path is read as "/".
 * Text is UTF-8, as Mono passes it to the A functions. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *unix_path(const char *path)
{
    char *p = strdup(path), *c;
    for (c = p; *c; c++)
        if (*c == '\\') *c = '/';
    return p;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = 0;
    return s;
}

/* Reads the whole file into lines; returns the line count (0 when it does not exist). */
static int read_lines(const char *file, char ***lines)
{
    char *path = unix_path(file), buf[4096];
    FILE *f = fopen(path, "r");
    int n = 0;
    free(path);
    *lines = NULL;
    if (!f) return 0;
    while (fgets(buf, sizeof buf, f)) {
        buf[strcspn(buf, "\r\n")] = 0;
        *lines = realloc(*lines, (n + 1) * sizeof(char *));
        (*lines)[n++] = strdup(buf);
    }
    fclose(f);
    return n;
}

/* Is line a "[section]" header; when name is given, is it that section? */
static int is_section(const char *line, const char *name)
{
    char copy[4096], *s, *end;
    snprintf(copy, sizeof copy, "%s", line);
    s = trim(copy);
    if (*s != '[' || !(end = strchr(s, ']'))) return 0;
    *end = 0;
    return !name || strcasecmp(trim(s + 1), name) == 0;
}

/* If line is "key=value" for this key, returns a pointer into line at the value. */
static const char *key_value(const char *line, const char *key)
{
    const char *eq = strchr(line, '=');
    char name[4096];
    if (!eq || eq - line >= (long)sizeof name) return NULL;
    memcpy(name, line, eq - line);
    name[eq - line] = 0;
    return strcasecmp(trim(name), key) == 0 ? eq + 1 : NULL;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                      char *ret, unsigned int size, const char *file)
{
    char **lines, value[4096];
    const char *found = NULL;
    int n = read_lines(file, &lines), i, in_section = 0;
    for (i = 0; i < n && !found; i++) {
        if (is_section(lines[i], NULL)) in_section = is_section(lines[i], app);
        else if (in_section) found = key_value(lines[i], key);
    }
    snprintf(value, sizeof value, "%s", found ? found : (def ? def : ""));
    if (size > 0) snprintf(ret, size, "%s", trim(value));
    for (i = 0; i < n; i++) free(lines[i]);
    free(lines);
    return size > 0 ? (unsigned int)strlen(ret) : 0;
}

/* Replaces the key's value, or adds the key to its section, or adds the section; keeps the rest. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char **lines, *path = unix_path(file);
    int n = read_lines(file, &lines), i, in_section = 0, section_end = -1, done = 0;
    FILE *f;
    for (i = 0; i < n; i++) {
        if (is_section(lines[i], NULL)) {
            in_section = is_section(lines[i], app);
            if (in_section) section_end = i + 1;
        } else if (in_section) {
            if (key_value(lines[i], key)) {
                free(lines[i]);
                lines[i] = malloc(strlen(key) + strlen(value) + 2);
                sprintf(lines[i], "%s=%s", key, value);
                done = 1;
            } else if (strspn(lines[i], " \t") < strlen(lines[i])) section_end = i + 1;
        }
    }
    f = fopen(path, "w");
    free(path);
    if (!f) return 0;
    for (i = 0; i < n; i++) {
        if (!done && i == section_end) fprintf(f, "%s=%s\n", key, value), done = 1;
        fprintf(f, "%s\n", lines[i]);
        free(lines[i]);
    }
    if (!done && section_end == n) fprintf(f, "%s=%s\n", key, value);
    else if (!done) fprintf(f, "[%s]\n%s=%s\n", app, key, value);
    fclose(f);
    free(lines);
    return 1;
}
