/* Stand-in for two Windows library functions that LP205V declares, loaded by Mono through the
   <dllmap> entries in LP205V.exe.config (LP205V/src/App.config):
   HtmlHelpA (hhctrl.ocx, the HTML Help viewer) and GetShortPathNameA (kernel32). */
#include <string.h>

/* No help viewer here: answers as the viewer does when it has nothing to show (no window). */
int HtmlHelpA(int hwndCaller, const char *pszFile, unsigned int uCommand, void *dwData)
{
    return 0;
}

/* This file system has no short names: the path comes back as it is. As on Windows, a buffer
   too small is left alone and the size it needs is returned. */
unsigned int GetShortPathNameA(const char *lpszLongPath, char *lpszShortPath, unsigned int cchBuffer)
{
    size_t n = strlen(lpszLongPath);
    if (n >= cchBuffer)
        return (unsigned int)n + 1;
    memmove(lpszShortPath, lpszLongPath, n + 1);
    return (unsigned int)n;
}
