/* stubs/WinApi: shell32 (ShellExecute opens a file or address with xdg-open; the user's special folders and Downloads),
   secur32 (GetUserNameEx: COMPUTER\user) and iphlpapi (GetIpAddrTable: this machine's IPv4 addresses) for 026, 019, 001. */
#include "winapi.h"
#include <arpa/inet.h>
#include <iconv.h>
#include <ifaddrs.h>
#include <net/if.h>
#include <pwd.h>
#include <spawn.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;
int GetComputerNameA(char *buf, int *size);

/* Returns more than 32 on success; 2 when the file is missing, 31 (no association) when xdg-open is not there. */
int ShellExecuteA(int hwnd, const char *verb, const char *file, const char *params, const char *dir, int show)
{
    char path[PATH_MAX], *argv[] = { "sh", "-c", "command -v xdg-open >/dev/null || exit 1; xdg-open \"$1\" >/dev/null 2>&1 &",
                                     "sh", path, NULL };
    struct stat st;
    int pid, status;
    KEEP(verb); KEEP(file); KEEP(params); KEEP(dir);
    if (verb && *verb && strcasecmp(verb, "open") && strcasecmp(verb, "explore")) return 31;
    if (!file || strstr(file, "://") || !strncasecmp(file, "mailto:", 7)) snprintf(path, sizeof path, "%s", file ? file : "");
    else if (stat(wa_path(file, path), &st)) return 2;
    if (posix_spawn(&pid, "/bin/sh", NULL, NULL, argv, environ) || waitpid(pid, &status, 0) != pid) return 31;
    return WIFEXITED(status) && WEXITSTATUS(status) == 0 ? 42 : 31;
}

/* CSIDL 0 and 16 desktop, 5 documents (Mono's Personal folder: the home), 26 application data, 28 local application data. */
int SHGetSpecialFolderPathA(int hwnd, char *buf, int csidl, int create)
{
    static const struct { int csidl; const char *dir; } f[] = { { 0, "/Desktop" }, { 16, "/Desktop" }, { 5, "" },
                                                               { 26, "/.config" }, { 28, "/.local/share" } };
    char path[PATH_MAX];
    for (size_t i = 0; i < sizeof f / sizeof *f; i++)
        if (f[i].csidl == (csidl & 0xFF) && getenv("HOME")) {
            snprintf(path, sizeof path, "%s%s", getenv("HOME"), f[i].dir);
            if (create) mkdir(path, 0777);
            return wa_put(buf, 260, path), 1;
        }
    return 0;
}

/* FOLDERID_Downloads only: XDG_DOWNLOAD_DIR of user-dirs.dirs, else ~/Downloads, made when missing (a Windows profile
   has it). *path is UTF-16 from malloc: the caller frees it with CoTaskMemFree, which is free() under Mono. */
int SHGetKnownFolderPath(const unsigned char *id, unsigned flags, void *token, char **path)
{
    static const unsigned char downloads[16] = { 0x90, 0xE2, 0x4D, 0x37, 0x3F, 0x12, 0x65, 0x45,
                                                 0x91, 0x64, 0x39, 0xC4, 0x92, 0x5E, 0x46, 0x7B };
    const char *home = getenv("HOME") ? getenv("HOME") : "", *cfg = getenv("XDG_CONFIG_HOME");
    char dir[PATH_MAX], line[PATH_MAX], *v = line + 18, *in = dir, *out;
    size_t nin, nout;
    FILE *f;
    *path = NULL;
    if (memcmp(id, downloads, 16)) return 0x80070057;                               /* E_INVALIDARG */
    snprintf(dir, sizeof dir, "%s/Downloads", home);
    snprintf(line, sizeof line, "%s%s/user-dirs.dirs", cfg ? cfg : home, cfg ? "" : "/.config");
    for (f = fopen(line, "r"); f && fgets(line, sizeof line, f); )
        if (!strncmp(line, "XDG_DOWNLOAD_DIR=\"", 18) && strchr(v, '"')) {
            int h = !strncmp(v, "$HOME", 5);
            *strchr(v, '"') = 0;
            snprintf(dir, sizeof dir, "%s%s", h ? home : "", v + 5 * h);
        }
    if (f) fclose(f);
    mkdir(dir, 0777);
    iconv_t cd = iconv_open("UTF-16LE", "UTF-8");
    nin = strlen(dir) + 1, nout = 2 * nin;
    out = *path = malloc(nout);
    iconv(cd, &in, &nin, &out, &nout);
    iconv_close(cd);
    return 0;
}

/* NameSamCompatible (2) only: COMPUTER\user. */
int GetUserNameExA(int format, char *buf, int *size)
{
    char computer[256], name[600];
    int n = sizeof computer;
    struct passwd *pw = getpwuid(geteuid());
    if (format != 2) return wa_fail(1000 + 1332);         /* ERROR_NONE_MAPPED */
    GetComputerNameA(computer, &n);
    n = snprintf(name, sizeof name, "%s\\%s", computer, pw ? pw->pw_name : getenv("USER") ? getenv("USER") : "");
    if (*size <= n) return *size = n + 1, wa_fail(1000 + 234);   /* ERROR_MORE_DATA */
    memcpy(buf, name, n + 1);
    *size = n;
    return 1;
}

/* MIB_IPADDRTABLE: a DWORD count, then 24-byte rows (address, index, mask, broadcast, reassembly size, type);
   the loopback address comes last. */
int GetIpAddrTable(unsigned char *table, int *size, int order)
{
    struct ifaddrs *all, *a;
    int n = 0, need;
    if (getifaddrs(&all)) return 1000 + 31;
    for (a = all; a; a = a->ifa_next) n += a->ifa_addr && a->ifa_addr->sa_family == AF_INET;
    need = 4 + 24 * n;
    if (!table || *size < need) return *size = need, freeifaddrs(all), 122;   /* ERROR_INSUFFICIENT_BUFFER */
    memcpy(table, &n, 4);
    n = 0;
    for (int loop = 0; loop < 2; loop++)
        for (a = all; a; a = a->ifa_next)
            if (a->ifa_addr && a->ifa_addr->sa_family == AF_INET && !(a->ifa_flags & IFF_LOOPBACK) == !loop) {
                uint32_t row[6] = { ((struct sockaddr_in *)a->ifa_addr)->sin_addr.s_addr, if_nametoindex(a->ifa_name),
                                    a->ifa_netmask ? ((struct sockaddr_in *)a->ifa_netmask)->sin_addr.s_addr : 0, 1, 65535, 1 };
                memcpy(table + 4 + 24 * n++, row, 24);
            }
    freeifaddrs(all);
    return 0;
}
