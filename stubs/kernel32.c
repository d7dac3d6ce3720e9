/* kernel32.c - a plain stand-in for the Windows GetPrivateProfileString call (kernel32),
 * loaded by Mono as libkernel32.so. It reads the INI file for real: sections and keys
 * match without regard to case, whitespace around keys and values is trimmed, lines
 * starting with ';' or '#' are comments, and the default is given where the file, the
 * section or the key is missing. No environment settings.
 */
#define _GNU_SOURCE
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    while (isspace((unsigned char)*s)) s++;
    char *e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

int GetPrivateProfileString(const char *section, const char *key, const char *def,
                            char *buf, int size, const char *path)
{
    char *line = NULL, *found = NULL;
    size_t cap = 0;
    int in = 0, first = 1;
    FILE *f = (section && key && path) ? fopen(path, "rb") : NULL;
    while (f && !found && getline(&line, &cap, f) > 0) {
        char *s = line;
        if (first && !strncmp(s, "\xEF\xBB\xBF", 3)) s += 3;   /* UTF-8 byte order mark */
        first = 0;
        s = trim(s);
        if (*s == '[') {
            char *e = strchr(s, ']');
            if (e) *e = 0;
            in = !strcasecmp(trim(s + 1), section);
        } else if (in && *s != ';' && *s != '#') {
            char *eq = strchr(s, '=');
            if (!eq) continue;
            *eq = 0;
            if (!strcasecmp(trim(s), key)) found = strdup(trim(eq + 1));
        }
    }
    if (f) fclose(f);
    free(line);
    const char *v = found ? found : def ? def : "";
    int n = 0;
    if (buf && size > 0) {
        n = (int)strlen(v);
        if (n > size - 1) n = size - 1;
        memcpy(buf, v, n);
        buf[n] = 0;
    }
    free(found);
    return n;
}
