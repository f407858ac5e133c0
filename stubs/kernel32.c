/* Stand-in for the two Windows kernel32 profile functions that the program declares
 * (GetPrivateProfileStringA, WritePrivateProfileStringA), so that it can read and write its
 * setting.ini under Mono on Linux. Built into libkernel32.so beside the program's exe.
 * Paths arrive as the program builds them ("<folder>\setting.ini"): backslashes become slashes.
 * Sections and keys match without regard to case, as on Windows. */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define LINE_MAX_LEN 4096

static void map_path(const char *in, char *out, size_t size)
{
    size_t i;
    for (i = 0; in[i] && i + 1 < size; i++)
        out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = '\0';
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s))
        s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1]))
        *--e = '\0';
    return s;
}

/* Returns 1 when line is "[name]" and stores the name; 0 otherwise. */
static int section_of(char *line, char **name)
{
    char *s = trim(line), *e;
    if (*s != '[' || !(e = strchr(s, ']')))
        return 0;
    *e = '\0';
    *name = trim(s + 1);
    return 1;
}

/* Returns 1 when line is "key=value" with the given key and stores the value. */
static int value_of(char *line, const char *key, char **value)
{
    char *eq = strchr(line, '=');
    if (!eq)
        return 0;
    *eq = '\0';
    if (strcasecmp(trim(line), key) != 0)
        return 0;
    *value = trim(eq + 1);
    return 1;
}

unsigned int GetPrivateProfileStringA(const char *app, const char *key, const char *def,
                                      char *ret, unsigned int size, const char *file)
{
    char path[LINE_MAX_LEN], line[LINE_MAX_LEN], *name, *value;
    const char *found = def ? def : "";
    char *copy = NULL;
    int in_section = 0;
    size_t n;
    FILE *f;

    if (!ret || size == 0)
        return 0;
    map_path(file, path, sizeof path);
    if ((f = fopen(path, "r")) != NULL) {
        while (fgets(line, sizeof line, f)) {
            if (section_of(line, &name)) {
                in_section = strcasecmp(name, app) == 0;
            } else if (in_section && value_of(line, key, &value)) {
                copy = strdup(value);
                found = copy;
                break;
            }
        }
        fclose(f);
    }
    n = strlen(found);
    if (n > size - 1)
        n = size - 1;
    memcpy(ret, found, n);
    ret[n] = '\0';
    free(copy);
    return (unsigned int)n;
}

int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char path[LINE_MAX_LEN], tmp[LINE_MAX_LEN + 8], line[LINE_MAX_LEN], work[LINE_MAX_LEN], *name, *old;
    int in_section = 0, section_seen = 0, done = 0;
    FILE *in, *out;

    map_path(file, path, sizeof path);
    snprintf(tmp, sizeof tmp, "%s.tmp", path);
    if (!(out = fopen(tmp, "w")))
        return 0;
    if ((in = fopen(path, "r")) != NULL) {
        while (fgets(line, sizeof line, in)) {
            strcpy(work, line);
            if (section_of(work, &name)) {
                if (in_section && !done) {
                    fprintf(out, "%s=%s\n", key, value);
                    done = 1;
                }
                in_section = strcasecmp(name, app) == 0;
                section_seen |= in_section;
            } else if (in_section && !done && value_of(work, key, &old)) {
                fprintf(out, "%s=%s\n", key, value);
                done = 1;
                continue;
            }
            fputs(line, out);
            if (line[strlen(line) - 1] != '\n')
                fputc('\n', out);
        }
        fclose(in);
    }
    if (!done) {
        if (!section_seen)
            fprintf(out, "[%s]\n", app);
        fprintf(out, "%s=%s\n", key, value);
    }
    fclose(out);
    return rename(tmp, path) == 0;
}
