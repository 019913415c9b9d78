/*
 * Stand-in for the three Windows kernel32 functions that YJKSControl calls (kernel32 is not on this
 * machine). Mono maps "kernel32" to this library through YJKSControl.dll.config. The INI functions
 * read and write real INI files; WinExec starts the named program. Backslashes in paths are taken
 * as separators, as Windows does.
 */
#include <ctype.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

extern char **environ;

static char *unix_path(const char *path)
{
    char *p = strdup(path ? path : "");
    for (char *c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

static char *read_all(const char *path)
{
    char *p = unix_path(path);
    FILE *f = fopen(p, "rb");
    free(p);
    if (!f)
        return NULL;
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    fseek(f, 0, SEEK_SET);
    char *text = malloc(n + 1);
    n = (long)fread(text, 1, n, f);
    text[n] = 0;
    fclose(f);
    return text;
}

/* Trims the span [*b, *e) in place. */
static void trim(const char **b, const char **e)
{
    while (*b < *e && isspace((unsigned char)**b))
        (*b)++;
    while (*e > *b && isspace((unsigned char)(*e)[-1]))
        (*e)--;
}

static int span_is(const char *b, const char *e, const char *name)
{
    return (size_t)(e - b) == strlen(name) && strncasecmp(b, name, e - b) == 0;
}

/*
 * Finds key in section. On return *section_end is where a new key of that section goes (NULL when
 * the section is absent); the found line is [*line, *line_end), else *line is NULL.
 */
static void find_key(const char *text, const char *section, const char *key, const char **section_end,
                     const char **line, const char **line_end, const char **value, const char **value_end)
{
    int in_section = 0;
    *section_end = NULL;
    *line = NULL;
    for (const char *s = text; *s;) {
        const char *e = strchr(s, '\n');
        const char *next = e ? e + 1 : s + strlen(s);
        if (!e)
            e = next;
        const char *b = s, *t = e;
        trim(&b, &t);
        if (b < t && *b == '[') {
            const char *close = memchr(b, ']', t - b);
            if (in_section)
                return;
            if (close) {
                const char *nb = b + 1, *ne = close;
                trim(&nb, &ne);
                in_section = span_is(nb, ne, section);
                if (in_section)
                    *section_end = next;
            }
        } else if (in_section) {
            if (b < t)
                *section_end = next;
            const char *eq = memchr(b, '=', t - b);
            if (eq) {
                const char *kb = b, *ke = eq;
                trim(&kb, &ke);
                if (span_is(kb, ke, key)) {
                    *line = s;
                    *line_end = next;
                    *value = eq + 1;
                    *value_end = t;
                    trim(value, value_end);
                    return;
                }
            }
        }
        s = next;
    }
}

long GetPrivateProfileString(const char *section, const char *key, const char *def, char *ret, int size,
                             const char *path)
{
    if (size <= 0)
        return 0;
    const char *src = def ? def : "";
    size_t n = strlen(src);
    char *text = read_all(path);
    if (text && section && key) {
        const char *se, *line, *le, *vb, *ve;
        find_key(text, section, key, &se, &line, &le, &vb, &ve);
        if (line) {
            src = vb;
            n = ve - vb;
        }
    }
    if (n > (size_t)size - 1)
        n = size - 1;
    memcpy(ret, src, n);
    ret[n] = 0;
    free(text);
    return (long)n;
}

long WritePrivateProfileString(const char *section, const char *key, const char *value, const char *path)
{
    if (!section || !key)
        return 0;
    char *text = read_all(path);
    if (!text)
        text = strdup("");
    const char *se, *line, *le, *vb, *ve;
    find_key(text, section, key, &se, &line, &le, &vb, &ve);
    char *p = unix_path(path);
    FILE *f = fopen(p, "wb");
    free(p);
    if (!f) {
        free(text);
        return 0;
    }
    const char *v = value ? value : "";
    if (line) {
        fwrite(text, 1, line - text, f);
        fprintf(f, "%s=%s\n", key, v);
        fputs(le, f);
    } else if (se) {
        fwrite(text, 1, se - text, f);
        if (se > text && se[-1] != '\n')
            fputc('\n', f);
        fprintf(f, "%s=%s\n", key, v);
        fputs(se, f);
    } else {
        fputs(text, f);
        if (*text && text[strlen(text) - 1] != '\n')
            fputc('\n', f);
        fprintf(f, "[%s]\n%s=%s\n", section, key, v);
    }
    fclose(f);
    free(text);
    return 1;
}

/* Returns 33 once the program is started, and 2 (file not found) when it cannot be, as WinExec does. */
int WinExec(const char *cmdline, unsigned int show)
{
    (void)show;
    char *line = unix_path(cmdline);
    char *argv[64];
    int argc = 0;
    for (char *c = line; *c && argc < 63;) {
        while (*c == ' ')
            c++;
        if (!*c)
            break;
        if (*c == '"') {
            argv[argc++] = ++c;
            while (*c && *c != '"')
                c++;
        } else {
            argv[argc++] = c;
            while (*c && *c != ' ')
                c++;
        }
        if (*c)
            *c++ = 0;
    }
    argv[argc] = NULL;
    pid_t pid;
    int rc = argc ? posix_spawnp(&pid, argv[0], NULL, NULL, argv, environ) : 1;
    free(line);
    return rc == 0 ? 33 : 2;
}
