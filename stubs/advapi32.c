/*
 * Stand-in for the registry functions of advapi32.dll that FormAbout calls (RegOpenKeyExA,
 * RegQueryValueExA, RegCloseKey), for running M3USync where there is no Windows.
 * The registry is a plain folder tree below the folder that the REGISTRY_ROOT environment variable
 * names: a folder per hive (HKEY_LOCAL_MACHINE, ...), a key is a folder under it (its "\" parts
 * are sub-folders), and a value is a file in the key's folder whose text is its REG_SZ data.
 * As for a standard user, HKEY_LOCAL_MACHINE's keys open for reading only: asking for a write right
 * (set value, create sub-key, create link) is refused.
 * The registry's own codes are returned: 0 success, 2 not found, 5 access denied, 6 bad handle,
 * 234 more data.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define ERROR_SUCCESS 0
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_MORE_DATA 234
#define REG_SZ 1
#define MAX_KEYS 64
#define LOCAL_MACHINE 2 /* HKEY_LOCAL_MACHINE's index in hives */
#define KEY_WRITE_RIGHTS 0x26 /* KEY_SET_VALUE | KEY_CREATE_SUB_KEY | KEY_CREATE_LINK */

static const char *hives[] = { "HKEY_CLASSES_ROOT", "HKEY_CURRENT_USER", "HKEY_LOCAL_MACHINE", "HKEY_USERS" };
static char *keys[MAX_KEYS]; /* the folder of each open key; its handle is its index + 1 */

static char *join(const char *folder, const char *name)
{
    char *path = malloc(strlen(folder) + strlen(name) + 2), *c;
    sprintf(path, "%s/%s", folder, name);
    for (c = path; *c; c++)
        if (*c == '\\')
            *c = '/';
    return path;
}

int RegOpenKeyExA(int hKey, const char *lpSubKey, int ulOptions, int samDesired, int *phkResult)
{
    const char *root = getenv("REGISTRY_ROOT");
    unsigned int hive = (unsigned int)hKey - 0x80000000u;
    char *hive_folder, *folder;
    struct stat st;
    int handle;

    if (hive >= sizeof hives / sizeof *hives)
        return ERROR_INVALID_HANDLE;
    if (!root)
        return ERROR_FILE_NOT_FOUND;
    hive_folder = join(root, hives[hive]);
    folder = join(hive_folder, lpSubKey ? lpSubKey : "");
    free(hive_folder);
    if (stat(folder, &st) != 0 || !S_ISDIR(st.st_mode)) {
        free(folder);
        return ERROR_FILE_NOT_FOUND;
    }
    if (hive == LOCAL_MACHINE && (samDesired & KEY_WRITE_RIGHTS)) {
        free(folder);
        return ERROR_ACCESS_DENIED;
    }
    for (handle = 0; handle < MAX_KEYS && keys[handle]; handle++)
        ;
    if (handle == MAX_KEYS) {
        free(folder);
        return ERROR_INVALID_HANDLE;
    }
    keys[handle] = folder;
    *phkResult = handle + 1;
    return ERROR_SUCCESS;
}

int RegQueryValueExA(int hKey, const char *lpValueName, int lpReserved, int *lpType, char *lpData, int *lpcbData)
{
    char *file;
    FILE *in;
    long size;

    if (hKey < 1 || hKey > MAX_KEYS || !keys[hKey - 1])
        return ERROR_INVALID_HANDLE;
    file = join(keys[hKey - 1], lpValueName);
    in = fopen(file, "rb");
    free(file);
    if (!in)
        return ERROR_FILE_NOT_FOUND;
    fseek(in, 0, SEEK_END);
    size = ftell(in);
    rewind(in);
    if (lpType)
        *lpType = REG_SZ;
    if (size + 1 > *lpcbData) {
        *lpcbData = size + 1;
        fclose(in);
        return ERROR_MORE_DATA;
    }
    size = fread(lpData, 1, size, in);
    lpData[size] = '\0';
    *lpcbData = size + 1;
    fclose(in);
    return ERROR_SUCCESS;
}

int RegCloseKey(int hKey)
{
    if (hKey < 1 || hKey > MAX_KEYS || !keys[hKey - 1])
        return ERROR_INVALID_HANDLE;
    free(keys[hKey - 1]);
    keys[hKey - 1] = NULL;
    return ERROR_SUCCESS;
}
