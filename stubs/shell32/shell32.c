/* Stand-in for the two Windows shell calls that frmDropZone declares: SHGetFileInfo (shell32.dll)
   and StrFormatByteSize64A (shlwapi.dll). Built as libshell32.so and libshlwapi.so, which Mono loads
   in their place from LD_LIBRARY_PATH. The small icon is a blank one made with libgdiplus. */
#include <stdio.h>
#include <string.h>
#include <ctype.h>

#define SHGFI_ICON 0x100
#define SHGFI_TYPENAME 0x400
#define PIXEL_FORMAT_32BPP_ARGB 0x26200A

typedef struct {
    void *hIcon;
    int iIcon;
    int dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, void **bitmap);
int GdipCreateHICONFromBitmap(void *bitmap, void **hicon);
int GdipDisposeImage(void *image);

void *SHGetFileInfo(const char *path, int attributes, SHFILEINFO *info, unsigned int size, unsigned int flags)
{
    const char *name = strrchr(path, '/');
    const char *ext;
    name = name ? name + 1 : path;
    ext = strrchr(name, '.');

    strncpy(info->szDisplayName, name, sizeof info->szDisplayName - 1);
    if (flags & SHGFI_TYPENAME) {
        /* The shell's name for a type it does not know: "TXT File", or "File" without an extension. */
        if (ext && ext[1]) {
            int i = 0;
            for (ext++; *ext && i < 60; ext++) info->szTypeName[i++] = (char)toupper((unsigned char)*ext);
            strcpy(info->szTypeName + i, " File");
        } else {
            strcpy(info->szTypeName, "File");
        }
    }
    if (flags & SHGFI_ICON) {
        void *bitmap = NULL;
        info->hIcon = NULL;
        if (GdipCreateBitmapFromScan0(16, 16, 0, PIXEL_FORMAT_32BPP_ARGB, NULL, &bitmap) == 0) {
            GdipCreateHICONFromBitmap(bitmap, &info->hIcon);
            GdipDisposeImage(bitmap);
        }
        return info->hIcon;
    }
    return (void *)1;
}

/* The size as the shell writes it: bytes below 1 KB, else KB, MB, GB or TB with three significant digits. */
char *StrFormatByteSize64A(long long size, char *buffer, unsigned int length)
{
    static const char *units[] = { "KB", "MB", "GB", "TB" };
    double value = (double)size;
    int unit = -1;

    if (value < 1024) {
        snprintf(buffer, length, "%lld bytes", size);
        return buffer;
    }
    while (value >= 1024 && unit < 3) {
        value /= 1024;
        unit++;
    }
    snprintf(buffer, length, value >= 100 ? "%.0f %s" : value >= 10 ? "%.1f %s" : "%.2f %s", value, units[unit]);
    return buffer;
}
