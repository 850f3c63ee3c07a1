/* Stand-in for the Windows DLL calls of modMain: kernel32's INI functions and user32's ShowWindow. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static char *path_of(const char *p)
{
    char *s = strdup(p), *c;
    for (c = s; *c; c++) if (*c == '\\') *c = '/';
    return s;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Finds "[section] key=value" in the file; copies the value to out (size n). Returns 1 if found. */
static int lookup(const char *file, const char *section, const char *key, char *out, size_t n)
{
    char line[4096], *l, *eq;
    int in = 0, found = 0;
    char *p = path_of(file);
    FILE *f = fopen(p, "r");
    free(p);
    if (!f) return 0;
    while (!found && fgets(line, sizeof line, f)) {
        l = trim(line);
        if (*l == '[') {
            char *e = strchr(l, ']');
            if (e) *e = 0;
            in = strcasecmp(trim(l + 1), section) == 0;
        } else if (in && (eq = strchr(l, '=')) != NULL) {
            *eq = 0;
            if (strcasecmp(trim(l), key) == 0) {
                snprintf(out, n, "%s", trim(eq + 1));
                found = 1;
            }
        }
    }
    fclose(f);
    return found;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char value[4096];
    const char *v = lookup(file, section, key, value, sizeof value) ? value : (def ? def : "");
    int len = (int)strlen(v);
    if (size <= 0) return 0;
    if (len > size - 1) len = size - 1;
    memcpy(ret, v, len);
    ret[len] = 0;
    return len;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value, const char *file)
{
    char *p = path_of(file), line[4096], copy[4096], *l, *eq;
    FILE *f = fopen(p, "r"), *o;
    char *out = NULL;
    size_t outlen = 0;
    FILE *mem = open_memstream(&out, &outlen);
    int in = 0, done = 0, seen = 0;
    while (f && fgets(line, sizeof line, f)) {
        snprintf(copy, sizeof copy, "%s", line);
        l = trim(copy);
        if (*l == '[') {
            char *e = strchr(l, ']');
            if (in && !done) { fprintf(mem, "%s=%s\n", key, value); done = 1; }
            if (e) *e = 0;
            in = strcasecmp(trim(l + 1), section) == 0;
            seen |= in;
        } else if (in && !done && (eq = strchr(l, '=')) != NULL) {
            *eq = 0;
            if (strcasecmp(trim(l), key) == 0) { fprintf(mem, "%s=%s\n", key, value); done = 1; continue; }
        }
        fputs(line, mem);
        if (line[strlen(line) - 1] != '\n') fputc('\n', mem);
    }
    if (f) fclose(f);
    if (!done) {
        if (!seen) fprintf(mem, "[%s]\n", section);
        fprintf(mem, "%s=%s\n", key, value);
    }
    fclose(mem);
    o = fopen(p, "w");
    free(p);
    if (o) { fwrite(out, 1, outlen, o); fclose(o); }
    free(out);
    return o != NULL;
}

/* The window manager is the host's: nothing to change here. */
int ShowWindow(void *hwnd, int cmd)
{
    (void)hwnd; (void)cmd;
    return 0;
}
