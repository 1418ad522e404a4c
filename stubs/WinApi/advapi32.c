/* stubs/WinApi: advapi32 for 026_LannoLia: the CryptoAPI calls of clsSeguranca's MD5 (a small MD5 of RFC 1321 here),
   and plain stand-ins for the registry (no keys) and LookupAccountName (no accounts). */
#include "winapi.h"
#include <math.h>

typedef struct { uint32_t h[4]; uint64_t n; unsigned char buf[64]; } md5_t;

static void md5_block(uint32_t *h, const unsigned char *p)
{
    static const int s[16] = { 7, 12, 17, 22, 5, 9, 14, 20, 4, 11, 16, 23, 6, 10, 15, 21 };
    uint32_t a = h[0], b = h[1], c = h[2], d = h[3], m[16], f, t;
    for (int i = 0; i < 16; i++) m[i] = p[4 * i] | p[4 * i + 1] << 8 | p[4 * i + 2] << 16 | (uint32_t)p[4 * i + 3] << 24;
    for (int i = 0, g; i < 64; i++) {
        switch (i / 16) {
            case 0: f = (b & c) | (~b & d), g = i; break;
            case 1: f = (d & b) | (~d & c), g = (5 * i + 1) % 16; break;
            case 2: f = b ^ c ^ d, g = (3 * i + 5) % 16; break;
            default: f = c ^ (b | ~d), g = 7 * i % 16;
        }
        t = d, d = c, c = b;
        f += a + (uint32_t)(fabs(sin(i + 1)) * 4294967296.0) + m[g];
        b += f << s[i / 16 * 4 + i % 4] | f >> (32 - s[i / 16 * 4 + i % 4]);
        a = t;
    }
    h[0] += a, h[1] += b, h[2] += c, h[3] += d;
}

static void md5_add(md5_t *x, const unsigned char *p, size_t n)
{
    while (n--) {
        x->buf[x->n++ % 64] = *p++;
        if (x->n % 64 == 0) md5_block(x->h, x->buf);
    }
}

int CryptAcquireContextA(intptr_t *prov, const char *container, const char *provider, int type, int flags)
{
    *prov = 1;
    return 1;
}

int CryptReleaseContext(intptr_t prov, int flags) { return 1; }

int CryptCreateHash(intptr_t prov, int alg, intptr_t key, int flags, md5_t **hash)
{
    if (alg != 0x8003) return errno = 0x80090008, 0;      /* CALG_MD5 only; NTE_BAD_ALGID */
    *hash = calloc(1, sizeof **hash);
    (*hash)->h[0] = 0x67452301, (*hash)->h[1] = 0xefcdab89, (*hash)->h[2] = 0x98badcfe, (*hash)->h[3] = 0x10325476;
    return 1;
}

/* The Declare passes a String: Mono hands it over as UTF-8, Windows as code page 1252, one byte a character. The
   first len characters are hashed as their 1252 bytes, so digests are those that Windows gives. */
int CryptHashData(md5_t *hash, const char *data, int len, int flags)
{
    static const unsigned short cp1252[32] = { 0x20AC, 0, 0x201A, 0x0192, 0x201E, 0x2026, 0x2020, 0x2021, 0x02C6, 0x2030,
        0x0160, 0x2039, 0x0152, 0, 0x017D, 0, 0, 0x2018, 0x2019, 0x201C, 0x201D, 0x2022, 0x2013, 0x2014, 0x02DC, 0x2122,
        0x0161, 0x203A, 0x0153, 0, 0x017E, 0x0178 };
    const unsigned char *p = (const unsigned char *)data;
    KEEP(data);
    for (int i = 0; i < len; i++) {
        unsigned c = *p++, k = c < 0x80 ? 0 : c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : 1;
        unsigned char b = '?';
        for (c &= 0x7F >> k; k--; ) c = c << 6 | (*p++ & 0x3F);
        if (c < 0x80 || (c >= 0xA0 && c < 0x100)) b = c;
        for (int j = 0; j < 32 && b == '?'; j++) if (cp1252[j] == c) b = 0x80 + j;
        md5_add(hash, &b, 1);
    }
    return 1;
}

/* param 2 HP_HASHVAL (the 16-byte digest), 4 HP_HASHSIZE (a DWORD: 16), 1 HP_ALGID. */
int CryptGetHashParam(md5_t *hash, int param, unsigned char *data, int *len, int flags)
{
    md5_t x = *hash;
    uint32_t v = param == 1 ? 0x8003 : 16;
    uint64_t bits = x.n * 8;
    int need = param == 2 ? 16 : 4;
    if (param != 1 && param != 2 && param != 4) return errno = 0x80090009, 0;   /* NTE_BAD_FLAGS */
    if (!data) return *len = need, 1;
    if (*len < need) return *len = need, errno = 234, 0;   /* ERROR_MORE_DATA */
    *len = need;
    if (param != 2) return memcpy(data, &v, 4), 1;
    md5_add(&x, (const unsigned char *)"\x80", 1);
    while (x.n % 64 != 56) md5_add(&x, (const unsigned char *)"", 1);
    for (int i = 0; i < 8; i++) { unsigned char b = bits >> (8 * i); md5_add(&x, &b, 1); }
    for (int i = 0; i < 16; i++) data[i] = x.h[i / 4] >> (8 * (i % 4));
    return 1;
}

int CryptDestroyHash(md5_t *hash) { free(hash); return 1; }

int RegOpenKeyExA(int key, const char *sub, int options, int sam, int *result) { return 2; }   /* ERROR_FILE_NOT_FOUND */

int RegEnumValueA(int key, int index, char *name, int *nlen, int *reserved, int *type, char *data, int *dlen)
{
    return 259;                                            /* ERROR_NO_MORE_ITEMS */
}

int RegCloseKey(int key) { return 6; }                     /* ERROR_INVALID_HANDLE: no key was opened */

int LookupAccountNameA(const char *system, const char *account, void *sid, int *sidlen, char *domain, int *dlen, int *use)
{
    return wa_fail(1000 + 1332);                           /* ERROR_NONE_MAPPED */
}
