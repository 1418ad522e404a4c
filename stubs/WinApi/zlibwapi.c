/* stubs/WinApi: zlibwapi for 026_LannoLia: compress/compressBound/uncompress (modSUCRYPTO) hand on to the machine's zlib
   (its 32-bit lengths made zlib's unsigned long); the minizip calls of clsZIP (zipOpen, unzOpen ...), which nothing calls, fail. */
#include "winapi.h"

int compress2(unsigned char *dest, unsigned long *dest_len, const unsigned char *src, unsigned long src_len, int level);
int uncompress2(unsigned char *dest, unsigned long *dest_len, const unsigned char *src, unsigned long *src_len);

int compress(unsigned char *dest, int *dest_len, const unsigned char *src, int src_len)
{
    unsigned long n = (unsigned)*dest_len;
    int r = compress2(dest, &n, src, (unsigned)src_len, -1);
    *dest_len = n;
    return r;
}

int compressBound(int n) { return n + (n >> 12) + (n >> 14) + (n >> 25) + 13; }

int uncompress(unsigned char *dest, int *dest_len, const unsigned char *src, int src_len)
{
    unsigned long n = (unsigned)*dest_len, m = (unsigned)src_len;
    int r = uncompress2(dest, &n, src, &m);
    *dest_len = n;
    return r;
}

#define FAILS(name) int name() { return -102; }            /* ZIP_PARAMERROR / UNZ_PARAMERROR */
void *zipOpen() { return NULL; }
void *unzOpen() { return NULL; }
FAILS(zipClose) FAILS(zipOpenNewFileInZip) FAILS(zipWriteInFileInZip) FAILS(zipCloseFileInZip) FAILS(unzClose)
FAILS(unzGetGlobalInfo) FAILS(unzGetGlobalComment) FAILS(unzGoToFirstFile) FAILS(unzGoToNextFile) FAILS(unzLocateFile)
FAILS(unzGetCurrentFileInfo) FAILS(unzOpenCurrentFile) FAILS(unzCloseCurrentFile) FAILS(unzReadCurrentFile)
