/* Stand-in for kernel32's GetPrivateProfileStringA / WritePrivateProfileStringA, which are not
 * to be had off Windows. Mono loads it through the dllmap in ZalroNor.exe.config.
 * As on Windows: section and key names match without regard to case; a missing file, section
 * or key gives the default; a write creates the file, the section and the key, or replaces the
 * value in place; the path may hold backslashes. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <ctype.h>

static void unix_path(const char *in, char *out, size_t n)
{
    size_t i;
    for (i = 0; in[i] && i < n - 1; i++)
        out[i] = in[i] == '\\' ? '/' : in[i];
    out[i] = 0;
}

static char *trim(char *s)
{
    char *e;
    while (isspace((unsigned char)*s)) s++;
    e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

/* Reads the whole file; returns NULL when there is none. */
static char *read_all(const char *path, long *len)
{
    FILE *f = fopen(path, "rb");
    char *buf;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *len = ftell(f);
    fseek(f, 0, SEEK_SET);
    buf = malloc(*len + 1);
    *len = (long)fread(buf, 1, *len, f);
    buf[*len] = 0;
    fclose(f);
    return buf;
}

/* A line "[name]" gives 1 and copies the name. */
static int is_section(const char *line, char *name, size_t n)
{
    char tmp[1024], *t, *end;
    strncpy(tmp, line, sizeof tmp - 1);
    tmp[sizeof tmp - 1] = 0;
    t = trim(tmp);
    if (*t != '[' || !(end = strchr(t, ']'))) return 0;
    *end = 0;
    strncpy(name, trim(t + 1), n - 1);
    name[n - 1] = 0;
    return 1;
}

/* A line "key=value" gives 1 and copies both. */
static int is_entry(const char *line, char *key, size_t kn, char *value, size_t vn)
{
    char tmp[4096], *eq;
    strncpy(tmp, line, sizeof tmp - 1);
    tmp[sizeof tmp - 1] = 0;
    if (!(eq = strchr(tmp, '='))) return 0;
    *eq = 0;
    strncpy(key, trim(tmp), kn - 1);
    key[kn - 1] = 0;
    strncpy(value, trim(eq + 1), vn - 1);
    value[vn - 1] = 0;
    return 1;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *def,
                             char *ret, int size, const char *file)
{
    char path[4096], name[1024], k[1024], v[4096];
    const char *found = def ? def : "";
    char *buf, *line, *save = NULL;
    int in_section = 0;
    long len;

    unix_path(file, path, sizeof path);
    buf = read_all(path, &len);
    if (buf) {
        for (line = strtok_r(buf, "\r\n", &save); line; line = strtok_r(NULL, "\r\n", &save)) {
            if (is_section(line, name, sizeof name))
                in_section = strcasecmp(name, section) == 0;
            else if (in_section && is_entry(line, k, sizeof k, v, sizeof v) && strcasecmp(k, key) == 0) {
                found = v;
                break;
            }
        }
    }
    if (size <= 0) { free(buf); return 0; }
    strncpy(ret, found, size - 1);
    ret[size - 1] = 0;
    free(buf);
    return (int)strlen(ret);
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *file)
{
    char path[4096], name[1024], k[1024], v[4096];
    char *buf, *out, *line, *next;
    long len = 0;
    size_t o = 0, cap;
    int in_section = 0, seen_section = 0, done = 0;
    FILE *f;

    unix_path(file, path, sizeof path);
    buf = read_all(path, &len);
    if (!buf) { buf = calloc(1, 1); len = 0; }
    cap = len + 2 * (strlen(section) + strlen(key) + strlen(value)) + 64;
    out = malloc(cap);

    for (line = buf; *line; line = next) {
        size_t l = strcspn(line, "\n");
        char one[4096];
        next = line + l + (line[l] == '\n');
        snprintf(one, sizeof one, "%.*s", (int)l, line);
        if (is_section(one, name, sizeof name)) {
            if (in_section && !done) { /* end of our section: append the key there */
                o += sprintf(out + o, "%s=%s\r\n", key, value);
                done = 1;
            }
            in_section = strcasecmp(name, section) == 0;
            seen_section |= in_section;
        } else if (in_section && !done && is_entry(one, k, sizeof k, v, sizeof v) && strcasecmp(k, key) == 0) {
            o += sprintf(out + o, "%s=%s\r\n", k, value);
            done = 1;
            continue;
        }
        memcpy(out + o, line, next - line);
        o += next - line;
    }
    if (!done) {
        if (o > 0 && out[o - 1] != '\n') o += sprintf(out + o, "\r\n");
        if (!seen_section) o += sprintf(out + o, "[%s]\r\n", section);
        o += sprintf(out + o, "%s=%s\r\n", key, value);
    }
    f = fopen(path, "wb");
    if (f) { fwrite(out, 1, o, f); fclose(f); }
    free(buf);
    free(out);
    return f != NULL;
}
