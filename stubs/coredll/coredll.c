/* Stand-in for the device's coredll.dll: only SHGetFileInfo, which the dialogs call for a
   file's shell icon, and DestroyIcon, which frees it. It gives every file the same blank 16x16
   icon, made with libgdiplus so that Mono's Icon.FromHandle takes its handle. */

typedef struct {
    void *hIcon;
    int iIcon;
    int dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

typedef struct {
    unsigned int GdiplusVersion;
    void *DebugEventCallback;
    int SuppressBackgroundThread;
    int SuppressExternalCodecs;
} GdiplusStartupInput;

#define PixelFormat32bppARGB 0x26200A

int GdiplusStartup(unsigned long *token, const GdiplusStartupInput *input, void *output);

int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, void **bitmap);
int GdipCreateHICONFromBitmap(void *bitmap, void **hicon);
int GdipDisposeImage(void *image);

void *SHGetFileInfo(const char *pszPath, int dwFileAttributes, SHFILEINFO *psfi, int cbFileInfo, int uFlags)
{
    static unsigned long token;
    void *bitmap = 0, *output[2];
    /* The device's shell needs no start; libgdiplus does, and a caller may come before Mono's
       System.Drawing has started it. */
    if (!token) {
        GdiplusStartupInput input = { 1, 0, 0, 0 };
        GdiplusStartup(&token, &input, output);
    }
    if (GdipCreateBitmapFromScan0(16, 16, 0, PixelFormat32bppARGB, 0, &bitmap) != 0)
        return 0;
    if (GdipCreateHICONFromBitmap(bitmap, &psfi->hIcon) != 0)
        psfi->hIcon = 0;
    GdipDisposeImage(bitmap);
    return psfi->hIcon;
}

/* libgdiplus's icon handle is an image of its own. */
int DestroyIcon(void *hIcon)
{
    return GdipDisposeImage(hIcon) == 0;
}
