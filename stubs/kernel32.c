/*
 * Stand-in for the two kernel32 INI functions that both IniFile classes call, for running without
 * Windows. Mono maps kernel32.dll to this library (dllmap.config). It really reads and writes the
 * file: sections and keys match without regard to case, blanks around keys and values are
 * dropped, a missing key gives the default, values are cut to the buffer size, and a write
 * replaces the key's line, adds it at the end of its section, or adds the section (and the file).
 * A backslash in the file's path is a separator.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

struct entry {
    const char *value, *value_end;     /* the key's value, blanks dropped */
    const char *line, *line_end;       /* the key's whole line */
    const char *section_end;           /* just after the section's last line that is not blank */
    int has_section;
};

static char *fix_path(const char *path)
{
    char *copy = strdup(path), *c;
    for (c = copy; *c; c++)
        if (*c == '\\')
            *c = '/';
    return copy;
}

static char *read_all(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *text;
    long size;
    if (!f)
        return strdup("");
    fseek(f, 0, SEEK_END);
    size = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(size + 1);
    size = (long)fread(text, 1, size, f);
    text[size] = 0;
    fclose(f);
    return text;
}

static void trim(const char **start, const char **end)
{
    while (*start < *end && isspace((unsigned char)**start))
        (*start)++;
    while (*end > *start && isspace((unsigned char)(*end)[-1]))
        (*end)--;
}

static int same_name(const char *start, const char *end, const char *name)
{
    size_t length = strlen(name);
    return (size_t)(end - start) == length && strncasecmp(start, name, length) == 0;
}

static void find_entry(const char *text, const char *section, const char *key, struct entry *found)
{
    const char *line = text;
    int inside = 0;
    memset(found, 0, sizeof *found);
    while (*line) {
        const char *end = strchr(line, '\n'), *next, *start = line;
        if (!end)
            end = line + strlen(line);
        next = *end ? end + 1 : end;
        trim(&start, &end);
        if (start < end && *start == '[') {
            const char *name = start + 1, *close = memchr(start, ']', end - start);
            inside = close != NULL;
            if (inside) {
                trim(&name, &close);
                inside = same_name(name, close, section);
            }
            if (inside) {
                found->has_section = 1;
                found->section_end = next;
            }
        } else if (inside && start < end) {
            const char *equals = memchr(start, '=', end - start), *key_end = equals;
            found->section_end = next;
            if (equals && !found->line) {
                trim(&start, &key_end);
                if (same_name(start, key_end, key)) {
                    found->line = line;
                    found->line_end = next;
                    found->value = equals + 1;
                    found->value_end = end;
                    trim(&found->value, &found->value_end);
                }
            }
        }
        line = next;
    }
}

int GetPrivateProfileString(const char *section, const char *key, const char *fallback,
                            char *result, int size, const char *file)
{
    char *path = fix_path(file), *text = read_all(path);
    const char *start, *end;
    struct entry found;
    int length;
    find_entry(text, section, key, &found);
    if (found.line) {
        start = found.value;
        end = found.value_end;
    } else {
        start = fallback ? fallback : "";
        end = start + strlen(start);
    }
    length = (int)(end - start);
    if (length > size - 1)
        length = size - 1;
    if (length < 0)
        length = 0;
    if (size > 0) {
        memcpy(result, start, length);
        result[length] = 0;
    }
    free(text);
    free(path);
    return length;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value,
                              const char *file)
{
    char *path = fix_path(file), *text = read_all(path);
    const char *split;
    struct entry found;
    FILE *f = fopen(path, "wb");
    if (!f) {
        free(text);
        free(path);
        return 0;
    }
    find_entry(text, section, key, &found);
    split = found.line ? found.line : found.has_section ? found.section_end : text + strlen(text);
    fwrite(text, 1, split - text, f);
    if (split > text && split[-1] != '\n')
        fputc('\n', f);
    if (!found.has_section)
        fprintf(f, "[%s]\n", section);
    if (value)
        fprintf(f, "%s=%s\n", key, value);
    fputs(found.line ? found.line_end : split, f);
    fclose(f);
    free(text);
    free(path);
    return 1;
}
