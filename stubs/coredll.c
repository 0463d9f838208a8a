/* Stand-in for coredll, the device's shell library: plain. LocalAlloc and LocalFree manage memory;
   ShellExecuteEx reports the file it was asked to open instead of installing it.
   Mono maps "coredll" to this library through the dllmap in GalnoRo.exe.config. */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>

typedef struct {
    uint32_t cbSize, fMask;
    void *hwnd, *lpVerb;
    const uint16_t *lpFile;
    void *lpParameters, *lpDirectory;
    int32_t nShow;
    void *hInstApp, *lpIDList, *lpClass, *hkeyClass;
    uint32_t dwHotKey;
    void *hIcon, *hProcess;
} SHELLEXECUTEINFO;

/* The program asks for zeroed memory (LMEM_ZEROINIT), so the UTF-16 file name it copies in ends in 0. */
void *LocalAlloc(int flags, int size) { return calloc(1, (size_t)size); }

void LocalFree(void *p) { free(p); }

int ShellExecuteEx(SHELLEXECUTEINFO *info) {
    printf("ShellExecuteEx: ");
    for (const uint16_t *c = info->lpFile; c && *c; c++) putchar(*c < 128 ? *c : '?');
    printf("\n");
    fflush(stdout);
    return 1;
}
