/* Stand-in for the three registry functions of advapi32.dll (a Windows DLL, not to be had here)
 * that the program declares. Built as libadvapi32.so, which Mono loads for "advapi32.dll". It
 * reads Mono's own registry store, as Microsoft.Win32.Registry does: a key is a folder under
 * $MONO_REGISTRY_PATH/LocalMachine (default /etc/mono/registry), named in lower case, and its
 * values stand in the folder's values.xml. */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_MORE_DATA 234
#define HKEY_LOCAL_MACHINE ((int32_t)0x80000002)
#define MAX_KEYS 64

static char *keys[MAX_KEYS];

static const char *key_path(int32_t hKey)
{
    static char machine[4096];
    const char *store;

    if (hKey == HKEY_LOCAL_MACHINE) {
        store = getenv("MONO_REGISTRY_PATH");
        snprintf(machine, sizeof machine, "%s/LocalMachine", store ? store : "/etc/mono/registry");
        return machine;
    }
    if (hKey < 1 || hKey > MAX_KEYS)
        return NULL;
    return keys[hKey - 1];
}

/* The folder of subKey below hKey, as Mono names it: backslashes as slashes, in lower case. */
static char *sub_path(int32_t hKey, const char *subKey)
{
    const char *base = key_path(hKey);
    char *path, *p;

    if (base == NULL)
        return NULL;
    if (subKey == NULL)
        subKey = "";
    path = malloc(strlen(base) + strlen(subKey) + 2);
    p = path + sprintf(path, "%s/", base);
    for (; *subKey; subKey++)
        *p++ = *subKey == '\\' ? '/' : (char)tolower((unsigned char)*subKey);
    *p = '\0';
    return path;
}

int32_t RegOpenKeyExA(int32_t hKey, const char *lpSubKey, int32_t ulOptions, int32_t samDesired, int32_t *phkResult)
{
    struct stat st;
    char *path = sub_path(hKey, lpSubKey);
    int i;

    if (path == NULL)
        return ERROR_INVALID_HANDLE;
    if (stat(path, &st) != 0 || !S_ISDIR(st.st_mode)) {
        free(path);
        return ERROR_FILE_NOT_FOUND;
    }
    for (i = 0; i < MAX_KEYS; i++) {
        if (keys[i] == NULL) {
            keys[i] = path;
            *phkResult = i + 1;
            return ERROR_SUCCESS;
        }
    }
    free(path);
    return ERROR_NOT_ENOUGH_MEMORY;
}

/* Copies the text of an XML element into out, turning the five standard entities back into
 * characters. Returns the length written. */
static size_t xml_text(const char *in, const char *end, char *out)
{
    static const char *entities[][2] = {{"&amp;", "&"}, {"&lt;", "<"}, {"&gt;", ">"}, {"&quot;", "\""}, {"&apos;", "'"}};
    size_t n = 0, e;

    while (in < end) {
        for (e = 0; e < 5; e++) {
            if (strncmp(in, entities[e][0], strlen(entities[e][0])) == 0)
                break;
        }
        if (e < 5) {
            out[n++] = entities[e][1][0];
            in += strlen(entities[e][0]);
        } else {
            out[n++] = *in++;
        }
    }
    out[n] = '\0';
    return n;
}

/* Reads the default (unnamed) string value of subKey below hKey into lpValue, as Windows does:
 * lpcbValue holds the buffer's size going in and the value's size, with its terminator, coming out. */
int32_t RegQueryValueA(int32_t hKey, const char *lpSubKey, char *lpValue, int32_t *lpcbValue)
{
    char *path = sub_path(hKey, lpSubKey), *xml, *value = NULL, *start, *end;
    FILE *f;
    long size;
    size_t len;
    int32_t result = ERROR_FILE_NOT_FOUND;

    if (path == NULL)
        return ERROR_INVALID_HANDLE;
    path = realloc(path, strlen(path) + sizeof "/values.xml");
    strcat(path, "/values.xml");
    f = fopen(path, "rb");
    free(path);
    if (f == NULL)
        return ERROR_FILE_NOT_FOUND;
    fseek(f, 0, SEEK_END);
    size = ftell(f);
    rewind(f);
    xml = calloc(size + 1, 1);
    size = (long)fread(xml, 1, size, f);
    fclose(f);

    for (start = strstr(xml, "<value "); start; start = strstr(start + 1, "<value ")) {
        end = strchr(start, '>');
        if (end == NULL)
            break;
        *end = '\0';
        if (strstr(start, "name=\"\"") && strstr(start, "type=\"string\"")) {
            value = end + 1;
            break;
        }
        *end = '>';
    }
    if (value != NULL && (end = strstr(value, "</value>")) != NULL) {
        start = malloc(end - value + 1);
        len = xml_text(value, end, start);
        if (lpValue != NULL && (size_t)*lpcbValue > len) {
            memcpy(lpValue, start, len + 1);
            result = ERROR_SUCCESS;
        } else {
            result = lpValue == NULL ? ERROR_SUCCESS : ERROR_MORE_DATA;
        }
        *lpcbValue = (int32_t)len + 1;
        free(start);
    }
    free(xml);
    return result;
}

int32_t RegCloseKey(int32_t hKey)
{
    if (hKey < 1 || hKey > MAX_KEYS || keys[hKey - 1] == NULL)
        return hKey == HKEY_LOCAL_MACHINE ? ERROR_SUCCESS : ERROR_INVALID_HANDLE;
    free(keys[hKey - 1]);
    keys[hKey - 1] = NULL;
    return ERROR_SUCCESS;
}
