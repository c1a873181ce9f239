/* Stand-in for kernel32.dll: the few calls the program makes, for Declares of Lib "kernel32" that
 * find libkernel32.so beside the program. INI files are read and written as Windows does it for
 * the callers here: [section] and key=value lines, names matched without regard to case, values
 * trimmed of the white space around them; '\' in a path is taken as the path separator. */
#define _GNU_SOURCE
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <time.h>

/* The program's path with '\' taken as the separator; the caller frees it. */
static char *unix_path(const char *path)
{
    char *p = strdup(path ? path : ""), *c;
    for (c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

/* The whole file as one string; an empty one where there is no file. */
static char *read_file(const char *path)
{
    char *name = unix_path(path), *text = NULL;
    size_t size = 0;
    FILE *f = fopen(name, "rb");
    free(name);
    if (f) {
        FILE *out = open_memstream(&text, &size);
        int ch;
        while ((ch = fgetc(f)) != EOF)
            fputc(ch, out);
        fclose(out);
        fclose(f);
        return text;
    }
    return strdup("");
}

/* One line of the file, [start, end) without its line break, trimmed to [s, e). */
struct line { const char *start, *end, *s, *e, *next; };

static int next_line(const char *at, struct line *l)
{
    if (!*at)
        return 0;
    l->start = l->s = at;
    l->end = at + strcspn(at, "\r\n");
    l->next = l->end + (*l->end == '\r');
    l->next += *l->next == '\n';
    l->e = l->end;
    while (l->s < l->e && isspace((unsigned char)*l->s))
        l->s++;
    while (l->e > l->s && isspace((unsigned char)l->e[-1]))
        l->e--;
    return 1;
}

/* Whether [s, e), trimmed, is name, whatever the case. */
static int same(const char *s, const char *e, const char *name)
{
    while (s < e && isspace((unsigned char)*s))
        s++;
    while (e > s && isspace((unsigned char)e[-1]))
        e--;
    return name && (size_t)(e - s) == strlen(name) && strncasecmp(s, name, e - s) == 0;
}

/* For a "[name]" line: whether it names section. -1 for a line that is no section header. */
static int header(const struct line *l, const char *section)
{
    const char *close = memchr(l->s, ']', l->e - l->s);
    if (l->s == l->e || *l->s != '[' || !close)
        return -1;
    return same(l->s + 1, close, section);
}

/* For a "key=value" line: whether its key is key, with its trimmed value in [*v, *ve). */
static int is_key(const struct line *l, const char *key, const char **v, const char **ve)
{
    const char *eq = memchr(l->s, '=', l->e - l->s);
    if (!eq || !same(l->s, eq, key))
        return 0;
    for (*v = eq + 1, *ve = l->e; *v < *ve && isspace((unsigned char)**v); (*v)++)
        ;
    return 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *out, int size, const char *file)
{
    char *text = read_file(file);
    const char *at = text, *v = NULL, *ve = NULL;
    struct line l;
    int in_section = 0, n;
    while (next_line(at, &l) && !v) {
        int h = header(&l, section);
        if (h >= 0)
            in_section = h;
        else if (in_section)
            is_key(&l, key, &v, &ve);
        at = l.next;
    }
    if (!v) {
        v = def ? def : "";
        ve = v + strlen(v);
    }
    n = size <= 0 ? 0 : (int)(ve - v) < size - 1 ? (int)(ve - v) : size - 1;
    if (size > 0) {
        memcpy(out, v, n);
        out[n] = 0;
    }
    free(text);
    return n;
}

/* Writes key=value into section, in the key's place, or at the end of the section, or in a new
 * section at the end of the file. A NULL value deletes the key; a NULL key the whole section. */
int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char *text = read_file(file), *result = NULL, *name;
    const char *at = text, *v, *ve;
    size_t size = 0;
    struct line l;
    int in_section = 0, seen = 0, done = !key || !value;
    FILE *out, *f;
    if (!section) {
        free(text);
        return 0;
    }
    out = open_memstream(&result, &size);
    for (; next_line(at, &l); at = l.next) {
        int h = header(&l, section);
        if (h >= 0) {
            if (in_section && !done) {
                fprintf(out, "%s=%s\n", key, value);
                done = 1;
            }
            in_section = h;
            seen |= h;
            if (h && !key)
                continue;
        } else if (in_section && (!key || is_key(&l, key, &v, &ve))) {
            if (!done) {
                fprintf(out, "%s=%s\n", key, value);
                done = 1;
            }
            continue;
        }
        fprintf(out, "%.*s\n", (int)(l.end - l.start), l.start);
    }
    if (!done && !seen)
        fprintf(out, "[%s]\n", section);
    if (!done)
        fprintf(out, "%s=%s\n", key, value);
    fclose(out);
    name = unix_path(file);
    f = fopen(name, "wb");
    free(name);
    if (f) {
        fwrite(result, 1, size, f);
        fclose(f);
    }
    free(text);
    free(result);
    return f != NULL;
}

/* Milliseconds since the system started, as 32 bits that wrap. */
uint32_t GetTickCount(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (uint32_t)(t.tv_sec * 1000ULL + t.tv_nsec / 1000000);
}

void Sleep(uint32_t milliseconds)
{
    struct timespec t = { milliseconds / 1000, (milliseconds % 1000) * 1000000L };
    nanosleep(&t, NULL);
}
