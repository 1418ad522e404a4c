/* stubs/WinApi: kernel32 for the Declares of 026_LannoLia (dorsaBex.vb and others): INI files, named mutexes, files,
   processes, temp files, the computer's name, tick count, version, memory and string helpers, error messages. */
#define _GNU_SOURCE
#include "winapi.h"
#include <fcntl.h>
#include <spawn.h>
#include <sys/file.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

extern char **environ;

int wa_fail(int e)
{
    errno = e == ENOENT ? 2 : e == ENOTDIR ? 3 : e == EACCES || e == EPERM ? 5 : e == EBADF ? 6 : e == EEXIST ? 80
          : e == ENOSPC ? 112 : e > 1000 ? e - 1000 : 31;              /* e > 1000: a Win32 code + 1000 */
    return 0;
}

const char *wa_path(const char *w, char *out)
{
    if (w && isalpha((unsigned char)w[0]) && w[1] == ':') w += 2;      /* a drive letter is dropped */
    snprintf(out, PATH_MAX, "%s", w ? w : "");
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
    return out;
}

int wa_chars(const char *s, int n)
{
    int c = 0;
    for (int i = 0; i < n; i++) c += (s[i] & 0xC0) != 0x80;
    return c;
}

void wa_keep(char **s)
{
    unsigned char *r = (unsigned char *)*s, *w;
    while (r && *r && *r < 0x80) r++;
    if (!r || !*r) return;                                 /* plain ASCII comes back as it is */
    for (w = r; *r; w++) {
        unsigned char c = *r++;
        *w = c < 0x80 ? c : '?';
        if (c >= 0x80) while ((*r & 0xC0) == 0x80) r++;
    }
    *w = 0;
}

int wa_put(char *buf, int size, const char *s)
{
    int n = strlen(s);
    if (!buf || size <= 0) return 0;
    if (n > size - 1) for (n = size - 1; n > 0 && (s[n] & 0xC0) == 0x80; n--) ;   /* cut at a character boundary */
    memcpy(buf, s, n);
    buf[n] = 0;
    return wa_chars(s, n);
}

/* ---- INI files. A file name that is not a full path is in the Windows directory ($WINDIR, else $HOME). ---- */

static const char *ini_path(const char *file, char *path)
{
    char w[PATH_MAX];
    wa_path(file, w);
    if (w[0] == '/') return strcpy(path, w);
    snprintf(path, PATH_MAX, "%s/%s", getenv("WINDIR") ? getenv("WINDIR") : getenv("HOME") ? getenv("HOME") : ".", w);
    return path;
}

static char *ini_read(const char *path, long *n)
{
    FILE *f = fopen(path, "rb");
    char *t;
    if (!f) return NULL;
    fseek(f, 0, SEEK_END);
    *n = ftell(f);
    rewind(f);
    t = malloc(*n + 1);
    *n = fread(t, 1, *n, f);
    t[*n] = 0;
    fclose(f);
    return t;
}

static void trim_copy(char *d, const char *a, const char *b)
{
    while (a < b && isspace((unsigned char)*a)) a++;
    while (b > a && isspace((unsigned char)b[-1])) b--;
    int n = b - a < 4095 ? b - a : 4095;
    memcpy(d, a, n);
    d[n] = 0;
}

/* One line of INI text: *kind is '[' (section nm), '=' (key nm with value val) or 0; returns the next line. */
static char *ini_line(char *p, int *kind, char *nm, char *val)
{
    char *e = p + strcspn(p, "\n"), *s = p, *q;
    int n;
    while (s < e && isspace((unsigned char)*s)) s++;
    *kind = 0;
    if (*s == '[' && (q = memchr(s, ']', e - s))) *kind = '[', trim_copy(nm, s + 1, q);
    else if (*s != ';' && (q = memchr(s, '=', e - s))) {
        *kind = '=', trim_copy(nm, s, q), trim_copy(val, q + 1, e);
        if ((n = strlen(val)) >= 2 && (val[0] == '"' || val[0] == '\'') && val[n - 1] == val[0])
            memmove(val, val + 1, n - 2), val[n - 2] = 0;
    }
    return *e ? e + 1 : e;
}

int wa_profile(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    char path[PATH_MAX], nm[4096], val[4096], *t, *p;
    int kind, in = 0, o = 0, c = 0, cut = 0, n;
    long len;
    if (!buf || size <= 0) return 0;
    if ((t = ini_read(ini_path(file, path), &len)))
        for (p = t; *p; ) {
            p = ini_line(p, &kind, nm, val);
            if (kind == '[') in = app && !strcasecmp(nm, app);
            if (app && (!in || kind != '=')) continue;
            if (app && key) {
                if (strcasecmp(nm, key)) continue;
                free(t);
                return wa_put(buf, size, val);
            }
            if (!app && kind != '[') continue;
            n = strlen(nm);                                 /* a list: section names, or the keys of app */
            if (cut || o + n + 2 > size) { cut = 1; continue; }
            memcpy(buf + o, nm, n + 1), o += n + 1, c += wa_chars(nm, n) + 1;
        }
    free(t);
    if (!app || !key) {
        buf[o] = 0;
        if (o + 1 < size) buf[o + 1] = 0;
        return cut ? size - 2 : c;
    }
    trim_copy(val, def ? def : "", def ? def + strlen(def) : "");
    return wa_put(buf, size, val);
}

int GetPrivateProfileStringA(const char *app, const char *key, const char *def, char *buf, int size, const char *file)
{
    KEEP(app); KEEP(key); KEEP(def); KEEP(file);
    return wa_profile(app, key, def, buf, size, file);
}

int GetPrivateProfileSectionNamesA(char *buf, int size, const char *file)
{
    KEEP(file);
    return wa_profile(NULL, NULL, NULL, buf, size, file);
}

int GetProfileStringA(const char *app, const char *key, const char *def, char *buf, int size)
{
    KEEP(app); KEEP(key); KEEP(def);
    return wa_profile(app, key, def, buf, size, "win.ini");
}

/* Sets key=value in section app (a new section goes at the end); value NULL removes the key, key NULL the section. */
int WritePrivateProfileStringA(const char *app, const char *key, const char *value, const char *file)
{
    char path[PATH_MAX], nm[4096], val[4096], *t, *p, *l;
    int kind, in = 0;
    long n = 0, a = -1, b = -1, ins = -1;
    FILE *f;
    KEEP(app); KEEP(key); KEEP(value); KEEP(file);
    if (!app) return 1;
    if (!(t = ini_read(ini_path(file, path), &n))) t = calloc(1, 1);
    const char *eol = strstr(t, "\r\n") || !n ? "\r\n" : "\n";
    for (p = t; *p; ) {
        l = p;
        p = ini_line(p, &kind, nm, val);
        if (kind == '[') {
            if (in && !key) { b = l - t; break; }
            if ((in = !strcasecmp(nm, app)) && !key) a = l - t;
            if (in) ins = p - t;
        } else if (in && kind == '=' && key && !strcasecmp(nm, key)) { a = l - t, b = p - t; break; }
        else if (in && strspn(l, " \t\r\n") < (size_t)(p - l)) ins = p - t;
    }
    if (a >= 0 && b < 0) b = n;
    if (a < 0 && (!key || !value)) { free(t); return 1; }  /* nothing to remove */
    if (!(f = fopen(path, "wb"))) { free(t); return wa_fail(errno); }
    if (a < 0) a = b = ins >= 0 ? ins : n;
    fwrite(t, 1, a, f);
    if (a > 0 && t[a - 1] != '\n' && key && value) fputs(eol, f);
    if (ins < 0 && key && value) fprintf(f, "[%s]%s", app, eol);
    if (key && value) fprintf(f, "%s=%s%s", key, value, eol);
    fwrite(t + b, 1, n - b, f);
    free(t);
    return fclose(f) ? wa_fail(errno) : 1;
}

/* ---- Handles: files and named mutexes (a file descriptor each), processes. A handle is 4 * its slot. ---- */

static struct handle { int kind, fd, pid, code; } H[256];   /* kind: 0 free, 1 fd, 2 process, 3 thread */

static int new_handle(int kind, int fd, int pid)
{
    for (int i = 1; i < 256; i++)
        if (__sync_bool_compare_and_swap(&H[i].kind, 0, kind)) { H[i].fd = fd, H[i].pid = pid, H[i].code = 259; return 4 * i; }
    if (fd >= 0) close(fd);
    return wa_fail(1000 + 4);                              /* ERROR_TOO_MANY_OPEN_FILES */
}

static struct handle *handle(int h)
{
    return h > 0 && h % 4 == 0 && h / 4 < 256 && H[h / 4].kind ? &H[h / 4] : NULL;
}

int CloseHandle(int h)
{
    struct handle *p = handle(h);
    if (!p) return wa_fail(EBADF);
    if (p->kind == 1) close(p->fd);
    p->kind = 0;
    return 1;
}

/* A named mutex lives while the process that created it holds a lock on /tmp/winapi-mutex-<name>. */
static int mutex_fd(const char *name, int flags)
{
    char path[PATH_MAX];
    snprintf(path, sizeof path, "%s/winapi-mutex-%s", getenv("TMPDIR") ? getenv("TMPDIR") : "/tmp", name);
    for (char *p = path + strlen(path) - strlen(name); *p; p++) if (*p == '/' || *p == '\\') *p = '_';
    return open(path, flags | O_RDWR | O_CLOEXEC, 0666);
}

int CreateMutexA(int attributes, int initial_owner, const char *name)
{
    KEEP(name);
    int fd = name ? mutex_fd(name, O_CREAT) : open("/dev/null", O_RDONLY | O_CLOEXEC), h;
    if (fd < 0) return wa_fail(errno);
    int existed = name && flock(fd, LOCK_EX | LOCK_NB) != 0;
    if (!(h = new_handle(1, fd, 0))) return 0;
    errno = existed ? 183 : 0;                             /* ERROR_ALREADY_EXISTS */
    return h;
}

int OpenMutexA(int access, int inherit, const char *name)
{
    KEEP(name);
    int fd = name ? mutex_fd(name, 0) : -1;
    if (fd < 0) return wa_fail(ENOENT);
    if (flock(fd, LOCK_EX | LOCK_NB) == 0) { close(fd); return wa_fail(ENOENT); }   /* nobody holds it */
    return new_handle(1, fd, 0);
}

int CreateFileA(const char *name, unsigned access, int share, int security, int disposition, int flags, int tmpl)
{
    static const int how[] = { 0, O_CREAT | O_EXCL, O_CREAT | O_TRUNC, 0, O_CREAT, O_TRUNC };
    char path[PATH_MAX];
    KEEP(name);
    int mode = (access & 0x80000000u) && (access & 0x40000000u) ? O_RDWR : access & 0x40000000u ? O_WRONLY : O_RDONLY;
    int fd = open(wa_path(name, path), mode | how[disposition >= 1 && disposition <= 5 ? disposition : 3] | O_CLOEXEC, 0666);
    int h = fd < 0 ? wa_fail(errno) : new_handle(1, fd, 0);
    return h ? h : -1;                                     /* INVALID_HANDLE_VALUE */
}

int ReadFile(int h, char *buf, int n, int *done, int overlapped)
{
    struct handle *p = handle(h);
    int r = 0, k = 0;
    if (!p || p->kind != 1) return wa_fail(EBADF);
    while (r < n && (k = read(p->fd, buf + r, n - r)) > 0) r += k;
    if (done) *done = r;
    return k >= 0 || r ? 1 : wa_fail(errno);
}

int WriteFile(int h, const char *buf, int n, int *done, int overlapped)
{
    struct handle *p = handle(h);
    int r = 0, k = 0;
    if (!p || p->kind != 1) return wa_fail(EBADF);
    while (r < n && (k = write(p->fd, buf + r, n - r)) > 0) r += k;
    if (done) *done = r;
    return r == n ? 1 : wa_fail(errno);
}

int GetFileSize(int h, int *high)
{
    struct handle *p = handle(h);
    struct stat st;
    if (!p || p->kind != 1 || fstat(p->fd, &st)) return wa_fail(EBADF), -1;
    if (high) *high = (int)((long long)st.st_size >> 32);
    return (int)st.st_size;
}

int GetFileAttributesA(const char *name)
{
    char path[PATH_MAX];
    struct stat st;
    KEEP(name);
    if (stat(wa_path(name, path), &st)) return wa_fail(errno), -1;
    return S_ISDIR(st.st_mode) ? 16 : 32 | (access(path, W_OK) ? 1 : 0);   /* DIRECTORY; ARCHIVE, READONLY */
}

/* ---- Processes: the command line is split as Windows does (quotes group); the program is looked up in PATH. ---- */

typedef struct { int process, thread, pid, tid; } PROCESS_INFORMATION;

int CreateProcessA(const char *app, const char *cmdline, int pa, int ta, int inherit, int flags, int env,
                   const char *dir, void *startup, PROCESS_INFORMATION *pi)
{
    char line[8192], prog[PATH_MAX], d[PATH_MAX], *argv[256], *w = line;
    posix_spawn_file_actions_t fa;
    KEEP(app); KEEP(cmdline); KEEP(dir);
    const char *s = cmdline ? cmdline : "";
    int argc = 0, quoted = 0, pid, r;
    while (*s && argc < 255) {
        while (*s == ' ' || *s == '\t') s++;
        if (!*s) break;
        argv[argc++] = w;
        for (; *s && (quoted || (*s != ' ' && *s != '\t')); s++)
            if (*s == '"') quoted = !quoted; else if (w < line + sizeof line - 1) *w++ = *s;
        *w++ = 0;
    }
    argv[argc] = NULL;
    if (app && *app) wa_path(app, prog); else if (argc) wa_path(argv[0], prog); else return wa_fail(ENOENT);
    posix_spawn_file_actions_init(&fa);
    if (dir && *dir) posix_spawn_file_actions_addchdir_np(&fa, wa_path(dir, d));
    r = posix_spawnp(&pid, prog, &fa, NULL, argc ? argv : (char *[]){ prog, NULL }, environ);
    posix_spawn_file_actions_destroy(&fa);
    if (r) return wa_fail(r);
    if (pi) pi->process = new_handle(2, -1, pid), pi->thread = new_handle(3, -1, 0), pi->pid = pi->tid = pid;
    return 1;
}

static int exited(struct handle *p)
{
    int st;
    if (p->code == 259 && waitpid(p->pid, &st, WNOHANG) == p->pid)
        p->code = WIFEXITED(st) ? WEXITSTATUS(st) : 128 + WTERMSIG(st);
    return p->code != 259;
}

int WaitForSingleObject(int h, int ms)
{
    struct handle *p = handle(h);
    if (!p) return wa_fail(EBADF), -1;                    /* WAIT_FAILED */
    if (p->kind != 2) return 0;
    while (!exited(p)) {
        if (ms == 0) return 258;                           /* WAIT_TIMEOUT; ms -1 is INFINITE */
        usleep(10000);
        if (ms > 0) ms = ms > 10 ? ms - 10 : 0;
    }
    return 0;                                              /* WAIT_OBJECT_0 */
}

int GetExitCodeProcess(int h, int *code)
{
    struct handle *p = handle(h);
    if (!p || p->kind != 2) return wa_fail(EBADF);
    exited(p);
    *code = p->code;                                       /* 259 STILL_ACTIVE */
    return 1;
}

/* ---- The machine ---- */

static int name_out(char *buf, int *size, const char *s, int err)
{
    int n = strlen(s);
    if (*size <= n) { *size = n + 1; return wa_fail(1000 + err); }
    memcpy(buf, s, n + 1);
    *size = n;
    return 1;
}

/* type: 0 NetBIOS name (upper case, 15 characters), 1 host name, 2 DNS domain, 3 fully qualified name. */
int GetComputerNameExA(int type, char *buf, int *size)
{
    char h[256] = "", *dot;
    gethostname(h, sizeof h - 1);
    dot = strchr(h, '.');
    if (type % 4 == 2) return name_out(buf, size, dot ? dot + 1 : "", 234);
    if (type % 4 < 2 && dot) *dot = 0;
    if (type % 4 == 0) { h[15] = 0; for (char *p = h; *p; p++) *p = toupper((unsigned char)*p); }
    return name_out(buf, size, h, 234);
}

int GetComputerNameA(char *buf, int *size)
{
    int r = GetComputerNameExA(0, buf, size);
    if (!r) errno = 111;                                   /* ERROR_BUFFER_OVERFLOW */
    return r;
}

int GetTempPathA(int size, char *buf)
{
    char t[PATH_MAX];
    int n = snprintf(t, sizeof t, "%s/", getenv("TMPDIR") ? getenv("TMPDIR") : "/tmp");
    if (n + 1 > size) return n + 1;
    return wa_put(buf, size, t);
}

/* <path>/<3 letters of prefix><hex number>.TMP; with unique 0 a free number is chosen and the empty file created. */
int GetTempFileNameA(const char *dir, const char *prefix, int unique, char *out)
{
    char d[PATH_MAX], name[PATH_MAX];
    KEEP(dir); KEEP(prefix);
    int n = strlen(wa_path(dir, d)), u = unique ? unique : (getpid() ^ time(NULL)) & 0xFFFF, fd;
    const char *sep = n && (d[n - 1] == '/') ? "" : "/";
    for (int tries = 0; tries < 65536; tries++, u = (u + 1) & 0xFFFF ? (u + 1) & 0xFFFF : 1) {
        snprintf(name, sizeof name, "%s%s%.3s%X.TMP", d, sep, prefix ? prefix : "", u & 0xFFFF);
        if (unique) break;
        if ((fd = open(name, O_CREAT | O_EXCL | O_WRONLY | O_CLOEXEC, 0666)) >= 0) { close(fd); break; }
        if (errno != EEXIST) return wa_fail(errno);
    }
    wa_put(out, 260, name);                                /* MAX_PATH */
    return u & 0xFFFF;
}

int GetTickCount(void)
{
    struct timespec t;
    clock_gettime(CLOCK_MONOTONIC, &t);
    return (int)(unsigned)(t.tv_sec * 1000 + t.tv_nsec / 1000000);
}

/* What Windows reports to a program without a compatibility manifest: 6.2 (build 9200), a workstation. */
int GetVersionExA(unsigned char *v)
{
    int size = *(int *)v, info[4] = { 6, 2, 9200, 2 };
    memcpy(v + 4, info, sizeof info);
    memset(v + 20, 0, 128);                                /* szCSDVersion: no service pack */
    if (size >= 156) memset(v + 148, 0, 8), v[154] = 1;   /* wProductType VER_NT_WORKSTATION */
    return 1;
}

void GetSystemInfo(unsigned char *si)                  /* the 32-bit SYSTEM_INFO that the Declare's structure has */
{
    int v[] = { 9, 4096, 0x10000, 0x7FFEFFFF, 0, 0, 8664, 65536, 0 };
    int cpus = sysconf(_SC_NPROCESSORS_ONLN);
    v[4] = cpus >= 32 ? -1 : (1 << cpus) - 1, v[5] = cpus;
    memcpy(si, v, 36);                                     /* architecture 9 = AMD64 (+ reserved word) ... level, revision 0 */
}

int GetACP(void) { return 1252; }                          /* the code page of the text hashed by advapi32.c */

int SetLocaleInfoA(int locale, int type, const char *data) { return wa_fail(EACCES); }   /* the user's locale stays */

void RtlMoveMemory(void *dest, int src, int n) { memmove(dest, (void *)(intptr_t)src, n); }

int lstrlenA(int p) { return p ? strlen((char *)(intptr_t)p) : 0; }

int lstrcpyA(char *dest, int src) { return src ? (strcpy(dest, (char *)(intptr_t)src), 1) : 0; }

/* The messages of the Win32 codes that this library sets, as a Portuguese Windows gives them. */
int FormatMessageA(int flags, int source, int id, int lang, char *buf, int size, int *args)
{
    static const struct { int id; const char *text; } m[] = {
        { 2, "O sistema não pode encontrar o arquivo especificado." }, { 3, "O sistema não pode encontrar o caminho especificado." },
        { 4, "O sistema não pode abrir o arquivo." }, { 5, "Acesso negado." }, { 6, "O identificador é inválido." },
        { 31, "Um dispositivo conectado ao sistema não está funcionando." }, { 80, "O arquivo existe." },
        { 111, "O nome de arquivo é muito longo." }, { 112, "Não há espaço suficiente no disco." },
        { 183, "Não é possível criar um arquivo já existente." } };
    char t[256];
    for (size_t i = 0; (flags & 0x1000) && i < sizeof m / sizeof *m; i++)
        if (m[i].id == id) return snprintf(t, sizeof t, "%s\r\n", m[i].text), wa_put(buf, size, t);
    return wa_fail(1000 + 317);                            /* ERROR_MR_MID_NOT_FOUND */
}
