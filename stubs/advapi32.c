/* Stand-in for Windows' advapi32.dll: the registry calls that MenuSetup makes, kept in files.
   A key is a folder under REGISTRY_DIR (else $HOME/.registry), a predefined root key by its name,
   the subkey's backslashes as folders; a value is a file named after it holding its type in
   decimal, a line feed, then the bytes given. */
#include <errno.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_MORE_DATA 234

#define KEY_HANDLES 64

static char *keys[KEY_HANDLES]; /* handle n is the key folder keys[n - 1] */

static int is_open(int hkey)
{
    return hkey >= 1 && hkey <= KEY_HANDLES && keys[hkey - 1];
}

static const char *root_name(unsigned int hkey)
{
    switch (hkey) {
    case 0x80000000u: return "HKEY_CLASSES_ROOT";
    case 0x80000001u: return "HKEY_CURRENT_USER";
    case 0x80000002u: return "HKEY_LOCAL_MACHINE";
    case 0x80000003u: return "HKEY_USERS";
    case 0x80000005u: return "HKEY_CURRENT_CONFIG";
    case 0x80000006u: return "HKEY_DYN_DATA";
    }
    return NULL;
}

/* Writes the folder of an open or predefined key into path; 0, or the Windows error. */
static int key_folder(int hkey, char *path)
{
    const char *root = root_name((unsigned int)hkey);
    if (root) {
        const char *dir = getenv("REGISTRY_DIR");
        if (dir)
            snprintf(path, PATH_MAX, "%s/%s", dir, root);
        else
            snprintf(path, PATH_MAX, "%s/.registry/%s", getenv("HOME"), root);
        return 0;
    }
    if (!is_open(hkey))
        return ERROR_INVALID_HANDLE;
    snprintf(path, PATH_MAX, "%s", keys[hkey - 1]);
    return 0;
}

/* Writes the folder of subkey under hkey into path, each backslash made a slash; creates the
   missing folders when create is set. 0, or the Windows error. */
static int subkey_folder(int hkey, const char *subkey, int create, char *path)
{
    size_t len;
    int error = key_folder(hkey, path);
    if (error)
        return error;
    len = strlen(path);
    if (subkey && *subkey)
        snprintf(path + len, PATH_MAX - len, "/%s", subkey);
    for (char *c = path + 1; ; c++) {
        if (*c == '\\')
            *c = '/';
        if (create && (*c == '/' || *c == '\0')) {
            char end = *c;
            *c = '\0';
            if (mkdir(path, 0755) != 0 && errno != EEXIST)
                return ERROR_ACCESS_DENIED;
            *c = end;
        }
        if (*c == '\0')
            return 0;
    }
}

/* Gives the folder path a new handle in *result; 0, or the Windows error. */
static int open_handle(const char *path, int *result)
{
    int handle;
    for (handle = 1; handle <= KEY_HANDLES && keys[handle - 1]; handle++)
        ;
    if (handle > KEY_HANDLES || !(keys[handle - 1] = strdup(path)))
        return ERROR_NOT_ENOUGH_MEMORY;
    *result = handle;
    return 0;
}

int RegCreateKeyA(int hkey, const char *subkey, int *result)
{
    char path[PATH_MAX];
    int error = subkey_folder(hkey, subkey, 1, path);
    return error ? error : open_handle(path, result);
}

int RegOpenKeyA(int hkey, const char *subkey, int *result)
{
    char path[PATH_MAX];
    struct stat info;
    int error = subkey_folder(hkey, subkey, 0, path);
    if (error)
        return error;
    if (stat(path, &info) != 0 || !S_ISDIR(info.st_mode))
        return ERROR_FILE_NOT_FOUND;
    return open_handle(path, result);
}

/* Opens the file of value name under hkey in the fopen mode given; 0, or the Windows error. */
static int open_value(int hkey, const char *name, const char *mode, FILE **value)
{
    char path[PATH_MAX];
    size_t len;
    int error = key_folder(hkey, path);
    if (error)
        return error;
    len = strlen(path);
    snprintf(path + len, PATH_MAX - len, "/%s", name);
    if (!(*value = fopen(path, mode)))
        return errno == ENOENT ? ERROR_FILE_NOT_FOUND : ERROR_ACCESS_DENIED;
    return 0;
}

int RegSetValueExA(int hkey, const char *name, int reserved, int type, const char *data, int size)
{
    FILE *value;
    int error = open_value(hkey, name, "wb", &value);
    if (error)
        return error;
    error = fprintf(value, "%d\n", type) > 0 && fwrite(data, 1, size, value) == (size_t)size ? 0 : ERROR_ACCESS_DENIED;
    if (fclose(value) != 0)
        error = ERROR_ACCESS_DENIED;
    return error;
}

/* With no data buffer, or one too small, only *type and *size are given. */
int RegQueryValueExA(int hkey, const char *name, int *reserved, int *type, char *data, int *size)
{
    long start, end;
    FILE *value;
    int stored, error = open_value(hkey, name, "rb", &value);
    if (error)
        return error;
    if (fscanf(value, "%d", &stored) != 1 || fgetc(value) != '\n' || (start = ftell(value)) < 0
        || fseek(value, 0, SEEK_END) != 0 || (end = ftell(value)) < 0 || fseek(value, start, SEEK_SET) != 0)
        error = ERROR_ACCESS_DENIED;
    else {
        long length = end - start;
        if (type)
            *type = stored;
        if (data && *size < length)
            error = ERROR_MORE_DATA;
        else if (data && fread(data, 1, length, value) != (size_t)length)
            error = ERROR_ACCESS_DENIED;
        *size = length;
    }
    fclose(value);
    return error;
}

int RegCloseKey(int hkey)
{
    if (root_name((unsigned int)hkey))
        return 0;
    if (!is_open(hkey))
        return ERROR_INVALID_HANDLE;
    free(keys[hkey - 1]);
    keys[hkey - 1] = NULL;
    return 0;
}
