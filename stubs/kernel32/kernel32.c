/*
 * Stand-in for the two KERNEL32.DLL functions that IniFile.vb declares, for running the
 * program under Mono on Linux: GetPrivateProfileStringA and WritePrivateProfileStringA.
 * Mono sends kernel32.dll to the runtime itself (__Internal), so the library is preloaded
 * (LD_PRELOAD) and these symbols are found there. A backslash in a file name is taken as
 * a path separator. Section and key names match in any letter case, as on Windows.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

/* The file name with each backslash turned into a slash; the caller frees it. */
static char *unix_path(const char *name)
{
    char *path = strdup(name), *p;
    for (p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    return path;
}

/* The whole file as one string, or NULL where it cannot be read. */
static char *read_all(const char *name)
{
    char *path = unix_path(name), *text = NULL;
    FILE *f = fopen(path, "rb");
    free(path);
    if (f) {
        long size;
        fseek(f, 0, SEEK_END);
        size = ftell(f);
        rewind(f);
        text = calloc(size + 1, 1);
        if (fread(text, 1, size, f) != (size_t)size)
            text[0] = '\0';
        fclose(f);
    }
    return text;
}

/* Cuts the line at its end into a string of its own and returns the next line. */
static char *cut_line(char *line)
{
    char *end = line + strcspn(line, "\n");
    char *next = *end ? end + 1 : end;
    *end = '\0';
    if (end > line && end[-1] == '\r')
        end[-1] = '\0';
    return next;
}

static char *trim(char *s)
{
    char *end = s + strlen(s);
    while (isspace((unsigned char)*s))
        s++;
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* 1 where the line is the header of the named section. */
static int is_section(const char *line, const char *section)
{
    size_t n = strlen(section);
    while (isspace((unsigned char)*line))
        line++;
    return line[0] == '[' && strncasecmp(line + 1, section, n) == 0 && line[n + 1] == ']';
}

/* The value where the line sets the key, else NULL. The line is changed. */
static char *key_value(char *line, const char *key)
{
    char *eq = strchr(line, '=');
    if (!eq || line[0] == '[')
        return NULL;
    *eq = '\0';
    if (strcasecmp(trim(line), key) != 0) {
        *eq = '=';
        return NULL;
    }
    return trim(eq + 1);
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *fallback,
                             char *buffer, int size, const char *file)
{
    char *text = read_all(file), *line, *next;
    const char *found = fallback ? fallback : "";
    int inside = 0, n;
    for (line = text; line && *line; line = next) {
        char *value;
        next = cut_line(line);
        if (trim(line)[0] == '[')
            inside = is_section(line, section);
        else if (inside && (value = key_value(line, key)) != NULL) {
            found = value;
            break;
        }
    }
    n = 0;
    if (size > 0) {
        n = (int)strlen(found);
        if (n > size - 1)
            n = size - 1;
        memcpy(buffer, found, n);
        buffer[n] = '\0';
    }
    free(text);
    return n;
}

/* Writes the key's line where it belongs, replacing the old one; a NULL value deletes the key. */
int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *text = read_all(file), *line, *next, *path;
    size_t size = (text ? strlen(text) : 0) + strlen(section) + strlen(key) +
                  (value ? strlen(value) : 0) + 16;
    char *out = calloc(size, 1);
    char *after_section = NULL; /* where a new key goes: after the section's last key */
    int inside = 0, done = 0;
    FILE *f;
    for (line = text; line && *line; line = next) {
        char copy[4096];
        next = cut_line(line);
        snprintf(copy, sizeof copy, "%s", line);
        if (trim(copy)[0] == '[') {
            inside = is_section(line, section);
        } else if (inside && !done && key_value(copy, key)) {
            if (value)
                sprintf(out + strlen(out), "%s=%s\r\n", key, value);
            done = 1;
            continue;
        }
        sprintf(out + strlen(out), "%s\r\n", line);
        if (inside && trim(copy)[0])
            after_section = out + strlen(out);
    }
    if (!done && value) {
        char *rest = strdup(after_section ? after_section : "");
        if (after_section)
            *after_section = '\0';
        else
            sprintf(out + strlen(out), "[%s]\r\n", section);
        sprintf(out + strlen(out), "%s=%s\r\n%s", key, value, rest);
        free(rest);
    }
    path = unix_path(file);
    f = fopen(path, "wb");
    free(path);
    if (f) {
        fputs(out, f);
        fclose(f);
    }
    free(text);
    free(out);
    return f != NULL;
}
