/*
 * Stand-in for rapi.dll (ActiveSync's Remote API to a Windows CE / Windows Mobile handheld) and for
 * kernel32's WaitForSingleObject, the native calls of 004's Data_Access_Objects/ActiveSync.cs.
 * The handheld is a folder given by the setting LIFESPAN_DEVICE_FOLDER (environment variable):
 * a device path such as \My Documents\Lifesurvey\surveys.sdf is that folder's
 * My Documents/Lifesurvey/surveys.sdf. With the setting unset, or naming no folder, no device is
 * connected and CeRapiInitEx fails. Connecting gives the folder the folders a handheld starts with
 * (My Documents, Program Files, Temp, Windows). Free memory and store space are the folder's free disk space.
 * Built by ActiveSync.targets into the output as librapi.so; Lifespan's .config maps the calls here.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <limits.h>
#include <unistd.h>
#include <sys/stat.h>
#include <sys/statvfs.h>

#define INVALID_HANDLE (-1)
#define GENERIC_READ_ ((int)0x80000000)
#define CREATE_NEW_ 1
#define MAX_FILES 64

typedef struct { int cbSize; int heRapiInit; int hrRapiInit; } RAPIINIT;
typedef struct { uint32_t dwLength; int dwMemoryLoad, dwTotalPhys, dwAvailPhys, dwTotalPageFile, dwAvailPageFile, dwTotalVirtual, dwAvailVirtual; } MEMORYSTATUS;
typedef struct { int dwStoreSize; int dwFreeSize; } STORE_INFORMATION;

static FILE *files[MAX_FILES];

static const char *device_root(void)
{
    struct stat st;
    const char *root = getenv("LIFESPAN_DEVICE_FOLDER");
    if (root == NULL || *root == 0 || stat(root, &st) != 0 || !S_ISDIR(st.st_mode)) return NULL;
    return root;
}

/* UTF-16 device path to a UTF-8 path under the device folder, backslashes made slashes. */
static int local_path(const uint16_t *name, char *out, size_t size)
{
    const char *root = device_root();
    size_t n;
    if (root == NULL || name == NULL) return 0;
    n = (size_t)snprintf(out, size, "%s/", root);
    for (; *name && n + 4 < size; name++) {
        uint32_t c = *name;
        if (c == '\\') c = '/';
        if (c >= 0xD800 && c <= 0xDBFF && name[1] >= 0xDC00 && name[1] <= 0xDFFF) { c = 0x10000 + ((c - 0xD800) << 10) + (name[1] - 0xDC00); name++; }
        if (c < 0x80) out[n++] = (char)c;
        else if (c < 0x800) { out[n++] = (char)(0xC0 | (c >> 6)); out[n++] = (char)(0x80 | (c & 0x3F)); }
        else if (c < 0x10000) { out[n++] = (char)(0xE0 | (c >> 12)); out[n++] = (char)(0x80 | ((c >> 6) & 0x3F)); out[n++] = (char)(0x80 | (c & 0x3F)); }
        else { out[n++] = (char)(0xF0 | (c >> 18)); out[n++] = (char)(0x80 | ((c >> 12) & 0x3F)); out[n++] = (char)(0x80 | ((c >> 6) & 0x3F)); out[n++] = (char)(0x80 | (c & 0x3F)); }
    }
    if (*name) return 0;
    out[n] = 0;
    return 1;
}

static int free_bytes(void)
{
    struct statvfs vfs;
    unsigned long long b;
    if (device_root() == NULL || statvfs(device_root(), &vfs) != 0) return 0;
    b = (unsigned long long)vfs.f_bavail * vfs.f_frsize;
    return b > INT_MAX ? INT_MAX : (int)b;
}

int CeRapiInitEx(RAPIINIT *init)
{
    static const char *const folders[] = { "My Documents", "Program Files", "Temp", "Windows" };
    char path[4096];
    size_t i;
    if (device_root() == NULL) return -1;
    for (i = 0; i < sizeof folders / sizeof *folders; i++) {
        snprintf(path, sizeof path, "%s/%s", device_root(), folders[i]);
        mkdir(path, 0777);
    }
    init->heRapiInit = 1;
    init->hrRapiInit = 0;
    return 0;
}

int CeRapiUninit(void) { return 0; }

/* The connection event of CeRapiInitEx is signalled at once. */
int WaitForSingleObject(int handle, int milliseconds) { (void)milliseconds; return handle == 1 ? 0 : -1; }

int CeCreateFile(const uint16_t *name, int access, uint32_t share, uint32_t security, uint32_t disposition, uint32_t flags, uint32_t templ)
{
    char path[4096];
    struct stat st;
    int h;
    (void)share; (void)security; (void)flags; (void)templ;
    if (!local_path(name, path, sizeof path)) return INVALID_HANDLE;
    if (disposition == CREATE_NEW_ && stat(path, &st) == 0) return INVALID_HANDLE;
    for (h = 1; h < MAX_FILES && files[h] != NULL; h++) ;
    if (h == MAX_FILES) return INVALID_HANDLE;
    files[h] = fopen(path, access == GENERIC_READ_ ? "rb" : (disposition == CREATE_NEW_ ? "wb" : "r+b"));
    return files[h] == NULL ? INVALID_HANDLE : h + 1000;
}

static FILE *file_of(int handle)
{
    handle -= 1000;
    return handle > 0 && handle < MAX_FILES ? files[handle] : NULL;
}

int CeCloseHandle(int handle)
{
    FILE *f = file_of(handle);
    if (f == NULL) return 0;
    files[handle - 1000] = NULL;
    return fclose(f) == 0;
}

int CeReadFile(int handle, uint8_t *buffer, int count, int *read, int overlapped)
{
    FILE *f = file_of(handle);
    (void)overlapped;
    if (f == NULL) { *read = 0; return 0; }
    *read = (int)fread(buffer, 1, (size_t)count, f);
    return !ferror(f);
}

uint32_t CeWriteFile(int handle, const uint8_t *buffer, int count, int *written, int overlapped)
{
    FILE *f = file_of(handle);
    (void)overlapped;
    if (f == NULL) { *written = 0; return 0; }
    *written = (int)fwrite(buffer, 1, (size_t)count, f);
    return *written == count;
}

int CeGetFileSize(int handle, int high)
{
    struct stat st;
    FILE *f = file_of(handle);
    (void)high;
    if (f == NULL || fstat(fileno(f), &st) != 0) return -1;
    return st.st_size > INT_MAX ? INT_MAX : (int)st.st_size;
}

int CeDeleteFile(const uint16_t *name)
{
    char path[4096];
    return local_path(name, path, sizeof path) && unlink(path) == 0;
}

int CeCreateDirectory(const uint16_t *name, int security)
{
    char path[4096];
    (void)security;
    return local_path(name, path, sizeof path) && mkdir(path, 0777) == 0;
}

int CeRemoveDirectory(const uint16_t *name)
{
    char path[4096];
    return local_path(name, path, sizeof path) && rmdir(path) == 0;
}

/* Only whether the name exists is reported; the find data is left as it was given. */
int CeFindFirstFile(const uint16_t *name, void *findData)
{
    char path[4096];
    struct stat st;
    (void)findData;
    return local_path(name, path, sizeof path) && stat(path, &st) == 0 ? 1 : INVALID_HANDLE;
}

void CeGlobalMemoryStatus(MEMORYSTATUS *status)
{
    memset(status, 0, sizeof *status);
    status->dwLength = sizeof *status;
    status->dwAvailPhys = free_bytes();
}

int CeGetStoreInformation(STORE_INFORMATION *info)
{
    info->dwFreeSize = free_bytes();
    info->dwStoreSize = info->dwFreeSize;
    return 1;
}
