/* Stand-in for kernel32.dll's INI-file functions GetPrivateProfileStringA / WritePrivateProfileStringA,
 * which 001's NativeMethods P/Invokes (Ansi strings: UTF-8 under Mono; a StringBuilder buffer of nSize
 * chars). Built as libkernel32.so beside the assemblies, where Mono's probing finds it for
 * "kernel32.dll" (kernel32.targets). Win32 semantics the callers rely on: section and key names match
 * without case and without surrounding blanks; the value is trimmed and one pair of enclosing quotes is
 * dropped; a missing file, section or key gives lpDefault (NULL = "", trailing blanks dropped); the
 * result is cut to nSize - 1 chars and the count copied is returned (nSize - 1 when cut). Writing
 * replaces the key's line in place, or adds the key at the end of its section, or the section at the
 * end of the file (creating it); a NULL lpString deletes the key, a NULL lpKeyName the whole section.
 * Returns nonzero on success. Only these single-key forms are served (no NULL-name listings). */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *read_file(const char *path, long *length)
{
    FILE *f = fopen(path, "rb");
    char *text;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *length = ftell(f);
    fseek(f, 0, SEEK_SET);
    text = malloc(*length + 1);
    if (text && fread(text, 1, *length, f) != (size_t)*length) { free(text); text = NULL; }
    if (text) text[*length] = 0;
    fclose(f);
    return text;
}

/* [start, end) of s without surrounding blanks. */
static void trim(const char **start, const char **end)
{
    while (*start < *end && isspace((unsigned char)**start)) (*start)++;
    while (*end > *start && isspace((unsigned char)(*end)[-1])) (*end)--;
}

static int same(const char *start, const char *end, const char *name)
{
    const char *n = name, *m = name + strlen(name);
    trim(&n, &m);
    return (end - start) == (m - n) && strncasecmp(start, n, end - start) == 0;
}

/* Walks the lines of text; for each, reports its extent and whether it is a section header (then
 * name_start/name_end hold the section name) or key=value (then the key and the value). */
typedef struct {
    const char *line, *next;        /* this line and the one after (past its newline) */
    int is_section, is_key;
    const char *name, *name_end, *value, *value_end;
} line_t;

static int next_line(const char **cursor, line_t *l)
{
    const char *p = *cursor, *end, *eq;
    if (!*p) return 0;
    end = strchr(p, '\n');
    l->line = p;
    l->next = end ? end + 1 : p + strlen(p);
    if (!end) end = l->next;
    l->is_section = l->is_key = 0;
    l->name = p; l->name_end = end;
    trim(&l->name, &l->name_end);
    if (l->name < l->name_end && *l->name == '[') {
        const char *close = memchr(l->name, ']', l->name_end - l->name);
        if (close) { l->is_section = 1; l->name++; l->name_end = close; trim(&l->name, &l->name_end); }
    } else if ((eq = memchr(l->name, '=', l->name_end - l->name)) != NULL) {
        l->is_key = 1;
        l->value = eq + 1; l->value_end = l->name_end;
        l->name_end = eq;
        trim(&l->name, &l->name_end);
        trim(&l->value, &l->value_end);
    }
    *cursor = l->next;
    return 1;
}

static unsigned copy_out(const char *value, size_t length, char *buffer, unsigned size)
{
    if (size == 0) return 0;
    if (length > size - 1) {
        length = size - 1;
        while (length > 0 && ((unsigned char)value[length] & 0xC0) == 0x80) length--; /* whole UTF-8 chars */
        memcpy(buffer, value, length);
        buffer[length] = 0;
        return size - 1;
    }
    memcpy(buffer, value, length);
    buffer[length] = 0;
    return (unsigned)length;
}

unsigned GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                                  char *buffer, unsigned size, const char *file)
{
    long length;
    char *text = (section && key && file) ? read_file(file, &length) : NULL;
    const char *cursor = text;
    int in_section = 0;
    line_t l;
    if (text) {
        while (next_line(&cursor, &l)) {
            if (l.is_section) in_section = same(l.name, l.name_end, section);
            else if (in_section && l.is_key && same(l.name, l.name_end, key)) {
                const char *v = l.value, *e = l.value_end;
                unsigned n;
                if (e - v >= 2 && (*v == '"' || *v == '\'') && e[-1] == *v) { v++; e--; }
                n = copy_out(v, e - v, buffer, size);
                free(text);
                return n;
            }
        }
        free(text);
    }
    if (!def) def = "";
    length = strlen(def);
    while (length > 0 && def[length - 1] == ' ') length--;
    return copy_out(def, length, buffer, size);
}

unsigned GetPrivateProfileString(const char *section, const char *key, const char *def,
                                 char *buffer, unsigned size, const char *file)
{
    return GetPrivateProfileStringA(section, key, def, buffer, size, file);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    long length = 0;
    char *text, *out;
    const char *cursor, *newline, *cut_from = NULL, *cut_to = NULL, *insert_at = NULL;
    int state = 0;                                  /* 0 before the section, 1 in it, 2 after it */
    size_t used = 0;
    line_t l;
    FILE *f;
    if (!section || !file) return 0;
    text = read_file(file, &length);
    if (!text) { text = calloc(1, 1); length = 0; if (!text) return 0; }
    newline = strstr(text, "\r\n") ? "\r\n" : "\n";
    cursor = text;
    while (next_line(&cursor, &l)) {
        if (l.is_section) {
            if (state == 1) { state = 2; if (!key) cut_to = l.line; }
            else if (state == 0 && same(l.name, l.name_end, section)) {
                state = 1;
                insert_at = l.next;
                if (!key) cut_from = l.line;
            }
        } else if (state == 1) {
            if (key && l.is_key && !cut_from && same(l.name, l.name_end, key)) { cut_from = l.line; cut_to = l.next; }
            if (l.name < l.name_end) insert_at = l.next;                /* after the section's last entry */
        }
    }
    if (cut_from && !cut_to) cut_to = text + length;
    out = malloc(length + strlen(section) + (key ? strlen(key) : 0) + (value ? strlen(value) : 0) + 16);
    if (!out) { free(text); return 0; }
    if (cut_from) {                                 /* replace or delete the key, or delete the section */
        memcpy(out, text, cut_from - text); used = cut_from - text;
        if (key && value) used += sprintf(out + used, "%s=%s%s", key, value, newline);
        memcpy(out + used, cut_to, text + length - cut_to); used += text + length - cut_to;
    } else if (key && value && insert_at) {        /* add the key at the end of its section */
        memcpy(out, text, insert_at - text); used = insert_at - text;
        if (used > 0 && out[used - 1] != '\n') used += sprintf(out + used, "%s", newline);
        used += sprintf(out + used, "%s=%s%s", key, value, newline);
        memcpy(out + used, insert_at, text + length - insert_at); used += text + length - insert_at;
    } else if (key && value) {                      /* add the section at the end of the file */
        memcpy(out, text, length); used = length;
        if (used > 0 && out[used - 1] != '\n') used += sprintf(out + used, "%s", newline);
        used += sprintf(out + used, "[%s]%s%s=%s%s", section, newline, key, value, newline);
    } else {                                         /* nothing to delete */
        free(out); free(text);
        return 1;
    }
    free(text);
    f = fopen(file, "wb");
    if (!f) { free(out); return 0; }
    used = fwrite(out, 1, used, f) == used;
    free(out);
    return fclose(f) == 0 && used;
}

int WritePrivateProfileString(const char *section, const char *key, const char *value, const char *file)
{
    return WritePrivateProfileStringA(section, key, value, file);
}
