/* stubs/WinApi: what the C files of libwinapi.so share. libwinapi.so is the Linux replacement that Mono loads for the
   Windows DLLs the program's Declares name (dllmap lines in each assembly's app.config). The Declares are Ansi, so Mono
   hands strings over as UTF-8 char* (a ByVal String buffer comes back to the caller with its old length) and reads
   errno after each call as Err.LastDllError: the functions here set errno to Win32 error codes. Mono reads a ByVal
   String back as its old length in bytes of UTF-8, which fails on accented input: KEEP(s) hands an input string back
   with each non-ASCII character made '?' (the caller's text keeps its length; under Windows it stays as it was). */
#include <ctype.h>
#include <errno.h>
#include <limits.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>

#pragma GCC visibility push(hidden)
int wa_fail(int posix_errno);                       /* sets the Win32 code for a POSIX errno; returns 0 (FALSE) */
const char *wa_path(const char *win, char *out);    /* a Windows path as the program passes it, as a Linux path */
int wa_put(char *buf, int size, const char *s);     /* copies s into an Ansi buffer of size bytes; returns the characters copied */
int wa_chars(const char *s, int bytes);             /* characters in the first bytes of UTF-8 text */
void wa_keep(char **s);
int wa_profile(const char *app, const char *key, const char *def, char *buf, int size, const char *file);
#define KEEP(s) char *keep_##s __attribute__((cleanup(wa_keep))) = (char *)(s)
#pragma GCC visibility pop
