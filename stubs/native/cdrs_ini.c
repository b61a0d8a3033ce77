/*
 * Stand-in for cdrs_ini.dll (the maker's ini-file library).
 * DRS_GetProfileInt, DRS_GetProfileString and DRS_WriteProfileString as the callers use them:
 * the ini file is found relative to the current folder (its name matched whatever its case),
 * sections and keys match case-insensitively, the default comes back when the file or the key is
 * absent. The file holds Shift_JIS (code page 932) text; Mono hands strings over as UTF-8, so
 * text is converted both ways.
 */
#include <ctype.h>
#include <dirent.h>
#include <iconv.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

typedef struct {
    char **lines;
    int count;
} IniText;

/* Converts with iconv; returns a new NUL-terminated string (the input when conversion fails). */
static char *convert(const char *to, const char *from, const char *text, size_t len)
{
    iconv_t cd = iconv_open(to, from);
    size_t outsize = len * 4 + 1, inleft = len, outleft = outsize - 1;
    char *out = malloc(outsize), *in = (char *)text, *dst = out;
    if (cd == (iconv_t)-1 || iconv(cd, &in, &inleft, &dst, &outleft) == (size_t)-1) {
        memcpy(out, text, len);
        dst = out + len;
    }
    *dst = '\0';
    if (cd != (iconv_t)-1)
        iconv_close(cd);
    return out;
}

/* The path of the file: as given when it exists, else a file of the same name in another case. */
static char *find_file(const char *name)
{
    char *path = strdup(name), *slash, *dir, *base;
    DIR *d;
    struct dirent *e;
    for (char *p = path; *p; p++)
        if (*p == '\\')
            *p = '/';
    FILE *f = fopen(path, "rb");
    if (f) {
        fclose(f);
        return path;
    }
    slash = strrchr(path, '/');
    dir = slash ? strndup(path, slash - path + 1) : strdup(".");
    base = slash ? slash + 1 : path;
    d = opendir(dir);
    if (d) {
        while ((e = readdir(d)) != NULL) {
            if (strcasecmp(e->d_name, base) == 0) {
                char *found = malloc(strlen(path) + strlen(e->d_name) + 2);
                if (slash)
                    sprintf(found, "%s%s", dir, e->d_name);
                else
                    strcpy(found, e->d_name);
                closedir(d);
                free(dir);
                free(path);
                return found;
            }
        }
        closedir(d);
    }
    free(dir);
    return path;
}

static int read_ini(const char *name, IniText *ini)
{
    char *path = find_file(name), *raw, *text, *line;
    FILE *f = fopen(path, "rb");
    long size;
    ini->lines = NULL;
    ini->count = 0;
    free(path);
    if (!f)
        return 0;
    fseek(f, 0, SEEK_END);
    size = ftell(f);
    fseek(f, 0, SEEK_SET);
    raw = malloc(size + 1);
    size = (long)fread(raw, 1, size, f);
    fclose(f);
    raw[size] = '\0';
    text = convert("UTF-8", "CP932", raw, size);
    free(raw);
    for (line = strtok(text, "\n"); line; line = strtok(NULL, "\n")) {
        size_t n = strlen(line);
        if (n && line[n - 1] == '\r')
            line[n - 1] = '\0';
        ini->lines = realloc(ini->lines, sizeof(char *) * (ini->count + 1));
        ini->lines[ini->count++] = strdup(line);
    }
    free(text);
    return 1;
}

static void free_ini(IniText *ini)
{
    for (int i = 0; i < ini->count; i++)
        free(ini->lines[i]);
    free(ini->lines);
}

static char *trim(char *s)
{
    char *end;
    while (*s && isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* Line index of "[section]", or -1. */
static int find_section(IniText *ini, const char *section)
{
    for (int i = 0; i < ini->count; i++) {
        char *copy = strdup(ini->lines[i]), *t = trim(copy), *close;
        if (t[0] == '[' && (close = strchr(t, ']')) != NULL) {
            *close = '\0';
            if (strcasecmp(trim(t + 1), section) == 0) {
                free(copy);
                return i;
            }
        }
        free(copy);
    }
    return -1;
}

static int is_section_line(const char *line)
{
    while (*line && isspace((unsigned char)*line))
        line++;
    return *line == '[';
}

/* Line index of the key within the section that starts at line sec, or -1; value gets a copy. */
static int find_key(IniText *ini, int sec, const char *key, char **value)
{
    for (int i = sec + 1; i < ini->count && !is_section_line(ini->lines[i]); i++) {
        char *copy = strdup(ini->lines[i]), *eq = strchr(copy, '='), *t = trim(copy);
        if (eq && *t != ';') {
            *eq = '\0';
            if (strcasecmp(trim(copy), key) == 0) {
                if (value) {
                    char *v = trim(eq + 1);
                    size_t n = strlen(v);
                    if (n >= 2 && (v[0] == '"' || v[0] == '\'') && v[n - 1] == v[0]) {
                        v[n - 1] = '\0';
                        v++;
                    }
                    *value = strdup(v);
                }
                free(copy);
                return i;
            }
        }
        free(copy);
    }
    return -1;
}

/* The value of the key, or NULL when the file, the section or the key is absent. */
static char *get_value(const char *file, const char *section, const char *key)
{
    IniText ini;
    char *value = NULL;
    int sec;
    if (!file || !section || !key || !read_ini(file, &ini))
        return NULL;
    sec = find_section(&ini, section);
    if (sec >= 0)
        find_key(&ini, sec, key, &value);
    free_ini(&ini);
    return value;
}

int DRS_GetProfileInt(const char *file, const char *section, const char *key, int def)
{
    char *value = get_value(file, section, key);
    int result = def;
    if (value) {
        result = (int)strtol(value, NULL, 10);
        free(value);
    }
    return result;
}

int DRS_GetProfileString(const char *file, const char *section, const char *key,
                         const char *def, char *buffer, int size)
{
    char *value = get_value(file, section, key);
    const char *src = value ? value : (def ? def : "");
    int n = (int)strlen(src);
    if (!buffer || size <= 0) {
        free(value);
        return 0;
    }
    if (n > size - 1) {
        n = size - 1;
        while (n > 0 && ((unsigned char)src[n] & 0xC0) == 0x80)
            n--; /* do not cut a UTF-8 character */
    }
    memcpy(buffer, src, n);
    buffer[n] = '\0';
    free(value);
    return n;
}

/* Writes the key (a NULL value deletes it, a NULL key deletes the section); 1 on success. */
int DRS_WriteProfileString(const char *file, const char *section, const char *key, const char *value)
{
    IniText ini;
    char *path, *text, *line;
    size_t len = 0;
    int sec, at;
    FILE *f;
    if (!file || !section)
        return 0;
    read_ini(file, &ini);
    sec = find_section(&ini, section);
    if (sec < 0 && key && value) {
        ini.lines = realloc(ini.lines, sizeof(char *) * (ini.count + 1));
        line = malloc(strlen(section) + 3);
        sprintf(line, "[%s]", section);
        ini.lines[ini.count++] = line;
        sec = ini.count - 1;
    }
    if (sec >= 0) {
        if (!key) {
            int end = sec + 1;
            while (end < ini.count && !is_section_line(ini.lines[end]))
                end++;
            for (int i = sec; i < end; i++)
                free(ini.lines[i]);
            memmove(&ini.lines[sec], &ini.lines[end], sizeof(char *) * (ini.count - end));
            ini.count -= end - sec;
        } else {
            at = find_key(&ini, sec, key, NULL);
            if (!value) {
                if (at >= 0) {
                    free(ini.lines[at]);
                    memmove(&ini.lines[at], &ini.lines[at + 1], sizeof(char *) * (ini.count - at - 1));
                    ini.count--;
                }
            } else {
                line = malloc(strlen(key) + strlen(value) + 2);
                sprintf(line, "%s=%s", key, value);
                if (at >= 0) {
                    free(ini.lines[at]);
                    ini.lines[at] = line;
                } else {
                    /* after the section's last non-blank line */
                    int end = sec + 1, pos;
                    while (end < ini.count && !is_section_line(ini.lines[end]))
                        end++;
                    pos = end;
                    while (pos > sec + 1 && strspn(ini.lines[pos - 1], " \t") == strlen(ini.lines[pos - 1]))
                        pos--;
                    ini.lines = realloc(ini.lines, sizeof(char *) * (ini.count + 1));
                    memmove(&ini.lines[pos + 1], &ini.lines[pos], sizeof(char *) * (ini.count - pos));
                    ini.lines[pos] = line;
                    ini.count++;
                }
            }
        }
    }
    for (int i = 0; i < ini.count; i++)
        len += strlen(ini.lines[i]) + 2;
    text = malloc(len + 1);
    text[0] = '\0';
    for (int i = 0; i < ini.count; i++) {
        strcat(text, ini.lines[i]);
        strcat(text, "\r\n");
    }
    free_ini(&ini);
    line = convert("CP932", "UTF-8", text, strlen(text));
    free(text);
    path = find_file(file);
    f = fopen(path, "wb");
    free(path);
    if (!f) {
        free(line);
        return 0;
    }
    fwrite(line, 1, strlen(line), f);
    fclose(f);
    free(line);
    return 1;
}
