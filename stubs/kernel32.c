/* Stand-in for Windows' kernel32.dll: GetPrivateProfileStringA, the INI reader that Form1.GetIni
   calls. Mono maps kernel32.dll to __Internal, so this is built as libkernel32.so and preloaded
   (LD_PRELOAD) by run.sh. */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <strings.h>

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s)) s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1])) *--end = '\0';
    return s;
}

/* Copies the value of key in section of file, or else def, into buf (NUL-terminated, cut to
   size) and returns its length. */
int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *buf, int size, const char *file)
{
    char path[4096], line[4096], found[4096], *p, *eq;
    const char *value = def ? def : "";
    int in_section = 0, len;
    FILE *f;

    snprintf(path, sizeof path, "%s", file);
    for (p = path; *p; p++)
        if (*p == '\\') *p = '/';
    f = fopen(path, "r");
    if (f) {
        while (fgets(line, sizeof line, f)) {
            p = trim(line);
            if (strncmp(p, "\xEF\xBB\xBF", 3) == 0) p += 3; /* UTF-8 BOM, as Mono's Encoding.Default writes */
            if (*p == '[') {
                if ((eq = strchr(p, ']')) != NULL) *eq = '\0';
                in_section = strcasecmp(trim(p + 1), section) == 0;
            } else if (in_section && (eq = strchr(p, '=')) != NULL) {
                *eq = '\0';
                if (strcasecmp(trim(p), key) == 0) {
                    snprintf(found, sizeof found, "%s", trim(eq + 1));
                    value = found;
                    break;
                }
            }
        }
        fclose(f);
    }
    if (size <= 0) return 0;
    len = strlen(value);
    if (len > size - 1) len = size - 1;
    memcpy(buf, value, len);
    buf[len] = '\0';
    return len;
}
