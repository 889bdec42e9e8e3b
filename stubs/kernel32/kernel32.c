/*
 * Stand-in for the three profile (INI file) calls of Windows' kernel32 that PCTimer and
 * PCTimerConfig declare: GetPrivateProfileIntA, GetPrivateProfileStringA and
 * WritePrivateProfileStringA. The build makes libkernel32.so of it beside the programs, where
 * Mono finds it for Lib "kernel32". Sections and keys match without regard to case, and the
 * path's backslashes are read as slashes.
 */
#include <ctype.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#define MAX_LINES 1024
#define MAX_LINE 1024

static char lines[MAX_LINES][MAX_LINE];

static void unix_path(const char *path, char *out)
{
    size_t i;
    for (i = 0; path[i] && i < MAX_LINE - 1; i++)
        out[i] = path[i] == '\\' ? '/' : path[i];
    out[i] = '\0';
}

/* Reads the file into lines, without line ends; -1 when it can't be opened. */
static int load(const char *path)
{
    char name[MAX_LINE];
    FILE *f;
    int n = 0;
    unix_path(path, name);
    f = fopen(name, "r");
    if (!f)
        return -1;
    while (n < MAX_LINES && fgets(lines[n], MAX_LINE, f)) {
        lines[n][strcspn(lines[n], "\r\n")] = '\0';
        n++;
    }
    fclose(f);
    return n;
}

static char *trim(char *s)
{
    char *end;
    while (isspace((unsigned char)*s))
        s++;
    end = s + strlen(s);
    while (end > s && isspace((unsigned char)end[-1]))
        *--end = '\0';
    return s;
}

/* Whether line i opens the named section. */
static int is_section(int i, const char *section)
{
    char copy[MAX_LINE], *s = copy, *close;
    strcpy(copy, lines[i]);
    s = trim(s);
    if (*s != '[' || !(close = strchr(s, ']')))
        return -1;
    *close = '\0';
    return strcasecmp(trim(s + 1), section) == 0;
}

/* Whether line i sets the named key; *value then points into the line after the '='. */
static int is_key(int i, const char *key, char **value)
{
    char copy[MAX_LINE], *eq;
    strcpy(copy, lines[i]);
    if (!(eq = strchr(copy, '=')))
        return 0;
    *eq = '\0';
    if (strcasecmp(trim(copy), key) != 0)
        return 0;
    *value = trim(strchr(lines[i], '=') + 1);
    return 1;
}

/* The value of section/key in the file, or NULL. */
static char *find(const char *section, const char *key, const char *path)
{
    int n = load(path), i, in = 0, head;
    char *value;
    for (i = 0; i < n; i++) {
        head = is_section(i, section);
        if (head >= 0)
            in = head;
        else if (in && is_key(i, key, &value))
            return value;
    }
    return NULL;
}

int GetPrivateProfileIntA(const char *section, const char *key, int deflt, const char *path)
{
    char *value = find(section, key, path);
    return value ? (int)strtol(value, NULL, 10) : deflt;
}

int GetPrivateProfileStringA(const char *section, const char *key, const char *deflt,
                             char *buffer, int size, const char *path)
{
    const char *value = find(section, key, path);
    int length;
    if (!value)
        value = deflt ? deflt : "";
    if (size <= 0)
        return 0;
    length = (int)strlen(value);
    if (length > size - 1)
        length = size - 1;
    memcpy(buffer, value, length);
    buffer[length] = '\0';
    return length;
}

int WritePrivateProfileStringA(const char *section, const char *key, const char *value,
                               const char *path)
{
    char name[MAX_LINE], *old;
    int n = load(path), i, in = 0, head, at = -1, end = -1;
    FILE *f;
    if (n < 0)
        n = 0;
    /* end is the line after the section's last line: where a new key goes. */
    for (i = 0; i < n && at < 0; i++) {
        head = is_section(i, section);
        if (head >= 0)
            in = head;
        else if (in && is_key(i, key, &old))
            at = i;
        if (in)
            end = i + 1;
    }
    if (at < 0) {
        if (n + 2 > MAX_LINES)
            return 0;
        if (end < 0) {
            snprintf(lines[n++], MAX_LINE, "[%s]", section);
            end = n;
        }
        memmove(lines[end + 1], lines[end], (size_t)(n - end) * MAX_LINE);
        n++;
        at = end;
    }
    snprintf(lines[at], MAX_LINE, "%s=%s", key, value ? value : "");
    unix_path(path, name);
    f = fopen(name, "w");
    if (!f)
        return 0;
    for (i = 0; i < n; i++)
        fprintf(f, "%s\n", lines[i]);
    return fclose(f) == 0;
}
