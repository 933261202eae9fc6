/* Stand-in for the Windows shell's SHGetFileInfo (shell32.dll), which does not exist off Windows.
 * Mono looks for libshell32.so beside the program when code declares Lib "shell32.dll"; the build
 * compiles this file there. It answers every request with a blank 16x16 icon made by libgdiplus. */
#include <stdint.h>
#include <stddef.h>

typedef void GpBitmap;
extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, GpBitmap **bitmap);
extern int GdipCreateHICONFromBitmap(GpBitmap *bitmap, void **hicon);
extern int GdipDisposeImage(GpBitmap *image);

#define PixelFormat32bppARGB 0x26200A

typedef struct {
    void *hIcon;
    int iIcon;
    int dwAttributes;
    /* szDisplayName and szTypeName follow; they are left as the caller set them. */
} SHFILEINFO_HEAD;

void *SHGetFileInfo(const void *pszPath, int dwFileAttributes, SHFILEINFO_HEAD *psfi, int cbFileInfo, int uFlags)
{
    GpBitmap *bitmap = NULL;
    (void)pszPath; (void)dwFileAttributes; (void)cbFileInfo; (void)uFlags;
    psfi->hIcon = NULL;
    psfi->iIcon = 0;
    if (GdipCreateBitmapFromScan0(16, 16, 0, PixelFormat32bppARGB, NULL, &bitmap) != 0)
        return NULL;
    GdipCreateHICONFromBitmap(bitmap, &psfi->hIcon);
    GdipDisposeImage(bitmap);
    return (void *)1;
}
