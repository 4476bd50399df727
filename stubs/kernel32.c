/*
 * Stand-in for Windows' profile functions in kernel32.dll, as clsINIWrapper declares them; the
 * program's App.config maps kernel32.dll to this libkernel32.so under Mono. Each call reads and
 * writes the INI file itself, so there is no cache to flush. Section and key names match without
 * regard to case; a backslash in the path is a folder separator.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>

typedef struct {
    char path[4096];
    char *text;
    long len;
} IniFile;

static void load(IniFile *f, const char *name)
{
    FILE *fp;
    size_t i;

    for (i = 0; name[i] && i < sizeof f->path - 1; i++)
        f->path[i] = name[i] == '\\' ? '/' : name[i];
    f->path[i] = 0;
    f->len = 0;
    fp = fopen(f->path, "rb");
    if (fp) {
        fseek(fp, 0, SEEK_END);
        f->len = ftell(fp);
        rewind(fp);
    }
    f->text = malloc(f->len + 1);
    if (fp) {
        f->len = fread(f->text, 1, f->len, fp);
        fclose(fp);
    }
    f->text[f->len] = 0;
}

/*
 * Writes the file with text[a, b) replaced by before, then insert. A file without write bits is
 * read-only, as on Windows, even for root; 0 when the file is not written.
 */
static int save(IniFile *f, long a, long b, const char *before, const char *insert)
{
    struct stat st;
    FILE *fp = stat(f->path, &st) == 0 && !(st.st_mode & 0222) ? NULL : fopen(f->path, "wb");

    if (fp) {
        fwrite(f->text, 1, a, fp);
        fputs(before, fp);
        fputs(insert, fp);
        fwrite(f->text + b, 1, f->len - b, fp);
        fclose(fp);
    }
    free(f->text);
    return fp != NULL;
}

static long next_line(const IniFile *f, long p)
{
    while (p < f->len && f->text[p] != '\n')
        p++;
    return p < f->len ? p + 1 : p;
}

/* The line text[p, q) without surrounding blanks, in a new string. */
static char *line_at(const IniFile *f, long p, long q)
{
    char *s;

    while (p < q && isspace((unsigned char)f->text[p]))
        p++;
    while (q > p && isspace((unsigned char)f->text[q - 1]))
        q--;
    s = malloc(q - p + 1);
    memcpy(s, f->text + p, q - p);
    s[q - p] = 0;
    return s;
}

/* The section name of a "[name]" line, cut out of it, or NULL for any other line. */
static char *header(char *s)
{
    char *end = strchr(s, ']');

    if (s[0] != '[' || !end)
        return NULL;
    do
        *end-- = 0;
    while (end > s && isspace((unsigned char)*end));
    for (s++; isspace((unsigned char)*s); s++)
        ;
    return s;
}

/*
 * Finds section app: its lines run from *body to *last, the end of its last non-blank line.
 * Returns 0 when the file has no such section.
 */
static int find_section(const IniFile *f, const char *app, long *body, long *last)
{
    long p, q;
    int found = 0;

    for (p = 0; p < f->len; p = q) {
        char *s = line_at(f, p, q = next_line(f, p));
        char *name = header(s);

        if (name && found) {
            free(s);
            return 1;
        }
        if (name && strcasecmp(name, app) == 0) {
            found = 1;
            *body = *last = q;
        } else if (found && *s) {
            *last = q;
        }
        free(s);
    }
    return found;
}

/* Finds key in [body, last): the value, in a new string, and the line's place in [*p, *q). */
static char *find_key(const IniFile *f, long body, long last, const char *key, long *p, long *q)
{
    for (*p = body; *p < last; *p = *q) {
        char *s = line_at(f, *p, *q = next_line(f, *p));
        char *eq = strchr(s, '=');

        if (eq) {
            char *value = eq + 1, *end = eq;

            while (end > s && isspace((unsigned char)end[-1]))
                end--;
            *end = 0;
            while (isspace((unsigned char)*value))
                value++;
            if (strcasecmp(s, key) == 0) {
                memmove(s, value, strlen(value) + 1);
                return s;
            }
        }
        free(s);
    }
    return NULL;
}

/* Adds s and its NUL to a list that ends in a double NUL; on overflow ends the list at size - 2. */
static int put(char *buf, unsigned size, unsigned *pos, const char *s)
{
    size_t n = strlen(s);

    if (*pos + n + 2 > size) {
        if (size >= 2)
            buf[*pos = size - 2] = buf[size - 1] = 0;
        return 0;
    }
    memcpy(buf + *pos, s, n + 1);
    *pos += n + 1;
    buf[*pos] = 0;
    return 1;
}

/* Before text added at the end of the file, the newline that its last line lacks. */
static const char *line_break(const IniFile *f, long at)
{
    return at > 0 && at == f->len && f->text[at - 1] != '\n' ? "\n" : "";
}

unsigned GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf,
                                  unsigned size, const char *name)
{
    IniFile f;
    long body, last, p, q;
    char *value = NULL;
    const char *result;
    size_t n;

    if (size == 0)
        return 0;
    load(&f, name);
    if (find_section(&f, app, &body, &last))
        value = find_key(&f, body, last, key, &p, &q);
    free(f.text);
    result = value ? value : def ? def : "";
    n = strlen(result);
    if (n > size - 1)
        n = size - 1;
    memcpy(buf, result, n);
    buf[n] = 0;
    free(value);
    return n;
}

/* All arguments null is Windows' flush call: the file is already written. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *name)
{
    IniFile f;
    long body, last, p, q;
    char *old, line[8192];

    if (!app || !key || !value)
        return 0;
    load(&f, name);
    if (!find_section(&f, app, &body, &last)) {
        snprintf(line, sizeof line, "[%s]\n%s=%s\n", app, key, value);
        return save(&f, f.len, f.len, line_break(&f, f.len), line);
    }
    snprintf(line, sizeof line, "%s=%s\n", key, value);
    old = find_key(&f, body, last, key, &p, &q);
    free(old);
    if (old)
        return save(&f, p, q, "", line);
    return save(&f, last, last, line_break(&f, last), line);
}

unsigned GetPrivateProfileSectionA(const char *app, char *buf, unsigned size, const char *name)
{
    IniFile f;
    long body, last, p, q;
    unsigned pos = 0;

    if (size >= 2)
        buf[0] = buf[1] = 0;
    load(&f, name);
    if (find_section(&f, app, &body, &last)) {
        for (p = body; p < last; p = q) {
            char *s = line_at(&f, p, q = next_line(&f, p));
            int fits = !*s || put(buf, size, &pos, s);

            free(s);
            if (!fits)
                break;
        }
    }
    free(f.text);
    return pos;
}

/* data holds NUL-separated lines that end in a double NUL; they replace the section's lines. */
int WritePrivateProfileSectionA(const char *app, const char *data, const char *name)
{
    IniFile f;
    long body, last;
    size_t n = 0;
    char *lines;
    const char *d;
    int ok;

    for (d = data; *d; d += strlen(d) + 1)
        n += strlen(d) + 1;
    lines = malloc(n + strlen(app) + 4);
    load(&f, name);
    if (find_section(&f, app, &body, &last)) {
        lines[0] = 0;
    } else {
        sprintf(lines, "[%s]\n", app);
        body = last = f.len;
    }
    for (d = data; *d; d += strlen(d) + 1)
        strcat(strcat(lines, d), "\n");
    ok = save(&f, body, last, line_break(&f, body), lines);
    free(lines);
    return ok;
}

unsigned GetPrivateProfileSectionNamesA(char *buf, unsigned size, const char *name)
{
    IniFile f;
    long p, q;
    unsigned pos = 0;

    if (size >= 2)
        buf[0] = buf[1] = 0;
    load(&f, name);
    for (p = 0; p < f.len; p = q) {
        char *s = line_at(&f, p, q = next_line(&f, p));
        char *section = header(s);
        int fits = !section || put(buf, size, &pos, section);

        free(s);
        if (!fits)
            break;
    }
    free(f.text);
    return pos;
}
