/*
 * Stand-in for kernel32's WritePrivateProfileString and GetPrivateProfileString, the INI-file calls
 * of 003's IniFile.cs (SYSTEM.INI next to the program). Works on real INI files as Windows does:
 * sections and keys are matched without regard to case, a written key replaces its line or is added
 * at the end of its section (the section is added at the end of the file when missing, the file
 * made when missing), a NULL value removes the key, and a key not found reads as the default.
 * Built by PrivateProfile.targets into the output as libprivateprofile.so; LifespanCommon's .config
 * maps the calls here.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <stdint.h>
#include <ctype.h>

/* The file's text, or an empty text when there is no file; NULL when out of memory. */
static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *text;
    long size = 0;
    if (f != NULL && fseek(f, 0, SEEK_END) == 0) { size = ftell(f); rewind(f); }
    if (size < 0) size = 0;
    text = malloc((size_t)size + 1);
    if (text != NULL) text[f == NULL ? 0 : fread(text, 1, (size_t)size, f)] = 0;
    if (f != NULL) fclose(f);
    return text;
}

/* The line [start, end) without its surrounding blanks. */
static void trim(const char **start, const char **end)
{
    while (*start < *end && isspace((unsigned char)**start)) (*start)++;
    while (*end > *start && isspace((unsigned char)(*end)[-1])) (*end)--;
}

static int same(const char *a, const char *a_end, const char *b)
{
    size_t n = (size_t)(a_end - a);
    return strlen(b) == n && strncasecmp(a, b, n) == 0;
}

/*
 * Finds section's key in text. Returns 1 when the section is there; *line and *line_end then mark the
 * key's whole line (or are NULL), *value and *value_end its value, and *insert where a new key goes.
 */
static int find(const char *text, const char *section, const char *key, const char **line, const char **line_end,
                const char **value, const char **value_end, const char **insert)
{
    const char *p = text, *next, *s, *e, *eq;
    int in_section = 0, found = 0;
    *line = *line_end = *value = *value_end = NULL;
    for (; *p; p = next) {
        next = strchr(p, '\n');
        next = next == NULL ? p + strlen(p) : next + 1;
        s = p; e = next;
        trim(&s, &e);
        if (s < e && *s == '[') {
            if (in_section) break;
            if (e[-1] == ']' && (s++, e--, trim(&s, &e), same(s, e, section))) { in_section = found = 1; *insert = next; }
            continue;
        }
        if (!in_section) continue;
        if (s < e) *insert = next;
        eq = memchr(s, '=', (size_t)(e - s));
        if (eq == NULL) continue;
        { const char *k = s, *k_end = eq; trim(&k, &k_end); if (!same(k, k_end, key)) continue; }
        *line = p; *line_end = next;
        *value = eq + 1; *value_end = e;
        trim(value, value_end);
        if (*value_end - *value >= 2 && (**value == '"' || **value == '\'') && (*value_end)[-1] == **value) { (*value)++; (*value_end)--; }
        return 1;
    }
    return found;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def, char *buffer, int size, const char *path)
{
    const char *line, *line_end, *value, *value_end, *insert;
    char *text;
    size_t n;
    if (buffer == NULL || size <= 0) return 0;
    if (def == NULL) def = "";
    text = section != NULL && key != NULL && path != NULL ? read_all(path) : NULL;
    if (text == NULL || !find(text, section, key, &line, &line_end, &value, &value_end, &insert) || line == NULL) {
        value = def; value_end = def + strlen(def);
    }
    n = (size_t)(value_end - value);
    if (n > (size_t)size - 1) n = (size_t)size - 1;
    memmove(buffer, value, n);
    buffer[n] = 0;
    free(text);
    return (int)n;
}

int64_t WritePrivateProfileString(const char *section, const char *key, const char *value, const char *path)
{
    const char *line, *line_end, *old, *old_end, *insert;
    char *text;
    FILE *f;
    int has_section, ok;
    if (section == NULL || key == NULL || path == NULL || (text = read_all(path)) == NULL) return 0;
    has_section = find(text, section, key, &line, &line_end, &old, &old_end, &insert);
    if (!has_section) insert = text + strlen(text);
    if (line == NULL) line = line_end = insert;
    if (value == NULL && line == line_end) { free(text); return 1; }
    f = fopen(path, "wb");
    if (f == NULL) { free(text); return 0; }
    fwrite(text, 1, (size_t)(line - text), f);
    if (line > text && line[-1] != '\n') fputs("\r\n", f);
    if (!has_section) fprintf(f, "[%s]\r\n", section);
    if (value != NULL) fprintf(f, "%s=%s\r\n", key, value);
    fputs(line_end, f);
    ok = fclose(f) == 0;
    free(text);
    return ok;
}
