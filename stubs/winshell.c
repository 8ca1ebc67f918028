/*
 * Stand-in for the two Windows calls that MainModule and dlgSelectProcess declare:
 * SHGetFileInfo (shell32.dll) and DestroyIcon (user32.dll). Mono looks for libshell32.so and
 * libuser32.so in the program's folder; the .vbproj builds both from this file.
 * SHGFI_ICON gives a blank 16x16 icon (under Mono an HICON is a libgdiplus bitmap);
 * SHGFI_TYPENAME gives "<EXTENSION> ファイル" from the path. DestroyIcon frees nothing.
 * Mono hands a Declare's ByVal String back to the caller from the first n bytes of the buffer, n
 * being the string's length in UTF-16 units, which cuts a non-ASCII name inside a character; so
 * once read, the path is rewritten in place with one ASCII byte per unit ('_' for non-ASCII).
 */
#include <ctype.h>
#include <dlfcn.h>
#include <stdio.h>
#include <string.h>

#define SHGFI_ICON 0x100
#define SHGFI_TYPENAME 0x400

typedef struct {
    void *hIcon;
    void *iIcon;
    int dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

typedef int (*CreateBitmap)(int, int, int, int, unsigned char *, void **);

/* One blank icon serves every call, so nothing needs to be freed. */
static void *BlankIcon(void)
{
    static void *icon = NULL;
    if (icon == NULL) {
        void *gdiplus = dlopen("libgdiplus.so.0", RTLD_LAZY);
        CreateBitmap create = gdiplus ? (CreateBitmap)dlsym(gdiplus, "GdipCreateBitmapFromScan0") : NULL;
        if (create != NULL) create(16, 16, 0, 0x26200A, NULL, &icon);
    }
    return icon;
}

static void KeepPathReadable(char *path)
{
    unsigned char *src = (unsigned char *)path, *dst = (unsigned char *)path;

    while (*src != '\0') {
        if (*src < 0x80) {
            *dst++ = *src++;
            continue;
        }
        *dst++ = '_';
        if (*src >= 0xF0) *dst++ = '_';
        src++;
        while ((*src & 0xC0) == 0x80) src++;
    }
    *dst = '\0';
}

void *SHGetFileInfo(char *pszPath, int dwFileAttributes, SHFILEINFO *psfi, int cbFileInfo, int uFlags)
{
    const char *name = strrchr(pszPath, '/');
    const char *ext = strrchr(name ? name : pszPath, '.');
    char upper[60] = "";
    size_t i;

    memset(psfi, 0, sizeof(SHFILEINFO));
    if (uFlags & SHGFI_ICON) psfi->hIcon = BlankIcon();
    if (uFlags & SHGFI_TYPENAME) {
        for (i = 0; ext != NULL && ext[i + 1] != '\0' && i < sizeof(upper) - 1; i++)
            upper[i] = (char)toupper((unsigned char)ext[i + 1]);
        upper[i] = '\0';
        snprintf(psfi->szTypeName, sizeof(psfi->szTypeName), "%s%sファイル", upper, upper[0] ? " " : "");
    }
    KeepPathReadable(pszPath);
    return (void *)1;
}

int DestroyIcon(int hIcon)
{
    return 1;
}
