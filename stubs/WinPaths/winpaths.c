/* Stand-in for Windows drive paths: an LD_PRELOAD library for mono that maps
 * the Windows paths the programs use onto the run folder at the libc calls.
 *
 *   X:\a\b, X:/a/b  ->  $WINDRIVES/x/a/b   (drive C: is the subfolder c)
 *   \ in any path   ->  /
 *   \a\b (rooted, no drive; first folder not in the Linux root) -> drive C:
 *   a path that does not exist as given is resolved case-insensitively,
 *   component by component (as on Windows); a new name keeps its case.
 * Mono makes "C:\x" absolute by putting the current folder in front
 * ("/cwd/C:\x"), so a drive is taken where a component "X:" starts.
 *
 * Active only in mono processes (/proc/self/exe named mono*) and only when
 * WINDRIVES is set; every other process (dotnet, msbuild, sh) is untouched.
 * Build: gcc -shared -fPIC -O2 -o libwinpaths.so winpaths.c -ldl
 *
 * Known remainder: names handed back by the system are Linux names, e.g.
 * Directory.GetFiles("C:\X\") returns "C:\X\/name" (Mono joins with '/'),
 * FileInfo.FullName and Path.GetFullPath give "/cwd/C:/X/name",
 * Directory.GetCurrentDirectory and Application.StartupPath give "/..." paths
 * without a drive letter (Left(path, 2) is not "C:"), and code that splits
 * such a result on '\' sees a leading or embedded '/'. These forms still
 * work when handed back to a file call. Drive listings (DriveInfo,
 * Environment.GetLogicalDrives) are not mapped; dlopen and the arguments
 * passed to other programs are not mapped (a mono child maps its own).
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <dirent.h>
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>
#include <utime.h>
#include <sys/stat.h>
#include <sys/statfs.h>
#include <sys/statvfs.h>
#include <sys/time.h>
#include <sys/types.h>
#include <sys/inotify.h>

static char drives[PATH_MAX];
static size_t drives_len;
static int active;
static char roots[8192]; /* names in "/" at start, each ended by '\0' */
static size_t roots_len;

static void *next_sym(void **slot, const char *name)
{
    void *p = __atomic_load_n(slot, __ATOMIC_ACQUIRE);
    if (!p) {
        p = dlsym(RTLD_NEXT, name);
        __atomic_store_n(slot, p, __ATOMIC_RELEASE);
    }
    return p;
}
#define NEXT(ret, name, args) \
    static void *slot_##name; \
    ret (*real) args = (ret (*) args) next_sym(&slot_##name, #name); \
    if (!real) { errno = ENOSYS; return (ret) -1; }
#define NEXTP(ret, name, args) \
    static void *slot_##name; \
    ret (*real) args = (ret (*) args) next_sym(&slot_##name, #name); \
    if (!real) { errno = ENOSYS; return NULL; }

static int real_lstat(const char *p, struct stat *st)
{
    static void *slot;
    int (*f)(const char *, struct stat *) = (int (*)(const char *, struct stat *)) next_sym(&slot, "lstat");
    return f ? f(p, st) : -1;
}

__attribute__((constructor)) static void winpaths_init(void)
{
    const char *w = getenv("WINDRIVES");
    char exe[PATH_MAX];
    ssize_t n;
    static void *slot;
    ssize_t (*rl)(const char *, char *, size_t) = (ssize_t (*)(const char *, char *, size_t)) next_sym(&slot, "readlink");
    if (!w || w[0] != '/' || !rl) return;
    n = rl("/proc/self/exe", exe, sizeof exe - 1);
    if (n <= 0) return;
    exe[n] = 0;
    const char *base = strrchr(exe, '/');
    base = base ? base + 1 : exe;
    if (strncmp(base, "mono", 4) != 0) return;
    drives_len = strlen(w);
    while (drives_len > 1 && w[drives_len - 1] == '/') drives_len--;
    if (drives_len + 3 >= sizeof drives) return;
    memcpy(drives, w, drives_len);
    drives[drives_len] = 0;
    DIR *(*od)(const char *) = (DIR *(*)(const char *)) dlsym(RTLD_NEXT, "opendir");
    DIR *dir = od ? od("/") : NULL;
    struct dirent *de;
    if (!dir) return;
    while ((de = readdir(dir))) {
        size_t l = strlen(de->d_name) + 1;
        if (roots_len + l > sizeof roots) { closedir(dir); return; }
        memcpy(roots + roots_len, de->d_name, l);
        roots_len += l;
    }
    closedir(dir);
    active = 1;
}

static int is_sep(char c) { return c == '/' || c == '\\'; }

/* The first component of the form "X:" (start of string or after a separator). */
static const char *find_drive(const char *s)
{
    for (const char *c = s; *c; c++) {
        char l = *c | 0x20;
        if (l >= 'a' && l <= 'z' && c[1] == ':' && (c == s || is_sep(c[-1]))
            && (c[2] == 0 || is_sep(c[2])))
            return c;
    }
    return NULL;
}

/* Whether the first name of a rooted path s ("/name/...") is in "/". */
static int on_root(const char *s)
{
    while (is_sep(*s)) s++;
    size_t n = strcspn(s, "/\\");
    if (n == 0) return 1;
    for (size_t i = 0; i < roots_len; i += strlen(roots + i) + 1)
        if (strlen(roots + i) == n && memcmp(roots + i, s, n) == 0) return 1;
    return 0;
}

/* Drive letter and '\' mapping; returns in unchanged or out filled.
 * A rooted path without drive whose first folder is not in the Linux root
 * ("\Router-SELTEVIA\x", or "/Router-SELTEVIA/x" from Mono's process start,
 * which drops the drive letter) is on the current drive C:, as on Windows. */
static const char *map(const char *in, char *out)
{
    const char *d, *s = in;
    size_t o = 0;
    if (!active || !in) return in;
    d = find_drive(in);
    if (d) {
        memcpy(out, drives, drives_len);
        o = drives_len;
        out[o++] = '/';
        out[o++] = *d | 0x20;
        s = d + 2;
    } else if (is_sep(in[0]) && !on_root(in + 1)) {
        memcpy(out, drives, drives_len);
        o = drives_len;
        out[o++] = '/';
        out[o++] = 'c';
    } else if (!strchr(in, '\\')) {
        return in;
    }
    for (; *s; s++) {
        if (o >= PATH_MAX - 1) return in;
        out[o++] = *s == '\\' ? '/' : *s;
    }
    out[o] = 0;
    return out;
}

/* Case-insensitive resolution of in into out; 1 when out differs from in. */
static int fold(const char *in, char *out)
{
    struct stat st;
    size_t o = 0;
    const char *s = in;
    int missing = 0;
    if (*s == '/') out[o++] = '/';
    while (*s) {
        while (*s == '/') s++;
        if (!*s) break;
        const char *e = strchrnul(s, '/');
        size_t n = e - s;
        if (o && out[o - 1] != '/') out[o++] = '/';
        if (o + n >= PATH_MAX) return 0;
        memcpy(out + o, s, n);
        out[o + n] = 0;
        if (!missing && real_lstat(out, &st) != 0) {
            int found = 0;
            if (!(n <= 2 && s[0] == '.' && s[n - 1] == '.')) {
                static void *so, *sr, *sc;
                DIR *(*od)(const char *) = (DIR *(*)(const char *)) next_sym(&so, "opendir");
                struct dirent *(*rd)(DIR *) = (struct dirent *(*)(DIR *)) next_sym(&sr, "readdir");
                int (*cd)(DIR *) = (int (*)(DIR *)) next_sym(&sc, "closedir");
                out[o] = 0;
                DIR *dir = od ? od(o ? out : ".") : NULL;
                if (dir) {
                    struct dirent *de;
                    while ((de = rd(dir))) {
                        if (strlen(de->d_name) == n && strncasecmp(de->d_name, s, n) == 0) {
                            memcpy(out + o, de->d_name, n);
                            found = 1;
                            break;
                        }
                    }
                    cd(dir);
                }
                if (!found) memcpy(out + o, s, n);
            }
            if (!found) missing = 1; /* the rest is kept as given */
        }
        o += n;
        s = e;
    }
    out[o] = 0;
    return strcmp(in, out) != 0;
}

/* After a failed lookup: the folded path to try again, or NULL (errno kept). */
static const char *again(const char *p, char *buf)
{
    int e = errno;
    if (active && p && (e == ENOENT || e == ENOTDIR) && fold(p, buf)) return buf;
    errno = e;
    return NULL;
}

/* Before creating a name: the folded path when p does not exist as given. */
static const char *pre(const char *p, char *buf)
{
    struct stat st;
    int e = errno;
    if (active && p && real_lstat(p, &st) != 0 && fold(p, buf)) p = buf;
    errno = e;
    return p;
}

/* Paths relative to a directory descriptor are only mapped for '\'. */
static int at_ok(int dirfd, const char *p) { return dirfd == AT_FDCWD || (p && p[0] == '/'); }

#define BUFS char b1[PATH_MAX], b2[PATH_MAX]
/* one path looked up: call, and on ENOENT/ENOTDIR call again with the folded path */
#define LOOKUP(rtype, fail, call) \
    BUFS; const char *p = map(path, b1); rtype r = call; \
    if (r == fail) { const char *q = again(p, b2); if (q) { p = q; r = call; } } \
    return r;
#define LOOKUP_AT(rtype, fail, call) \
    BUFS; const char *p = map(path, b1); rtype r = call; \
    if (r == fail && at_ok(dirfd, p)) { const char *q = again(p, b2); if (q) { p = q; r = call; } } \
    return r;
/* one path created: fold before the call */
#define CREATE(call) \
    BUFS; const char *p = pre(map(path, b1), b2); return call;
#define CREATE_AT(call) \
    BUFS; const char *p = map(path, b1); if (at_ok(dirfd, p)) p = pre(p, b2); return call;

static int creates(int flags) { return (flags & O_CREAT) != 0; }
static int fcreates(const char *mode) { return mode && (strchr(mode, 'w') || strchr(mode, 'a')); }

/* ---- open ---- */
#define OPEN_BODY(name) \
    mode_t mode = 0; \
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); mode = va_arg(ap, mode_t); va_end(ap); } \
    NEXT(int, name, (const char *, int, mode_t)); \
    if (creates(flags)) { CREATE(real(p, flags, mode)) } \
    LOOKUP(int, -1, real(p, flags, mode))
int open(const char *path, int flags, ...) { OPEN_BODY(open) }
int open64(const char *path, int flags, ...) { OPEN_BODY(open64) }

#define OPENAT_BODY(name) \
    mode_t mode = 0; \
    if (flags & (O_CREAT | O_TMPFILE)) { va_list ap; va_start(ap, flags); mode = va_arg(ap, mode_t); va_end(ap); } \
    NEXT(int, name, (int, const char *, int, mode_t)); \
    if (creates(flags)) { CREATE_AT(real(dirfd, p, flags, mode)) } \
    LOOKUP_AT(int, -1, real(dirfd, p, flags, mode))
int openat(int dirfd, const char *path, int flags, ...) { OPENAT_BODY(openat) }
int openat64(int dirfd, const char *path, int flags, ...) { OPENAT_BODY(openat64) }

int __open_2(const char *path, int flags) { NEXT(int, __open_2, (const char *, int)); LOOKUP(int, -1, real(p, flags)) }
int __open64_2(const char *path, int flags) { NEXT(int, __open64_2, (const char *, int)); LOOKUP(int, -1, real(p, flags)) }
int creat(const char *path, mode_t mode) { NEXT(int, creat, (const char *, mode_t)); CREATE(real(p, mode)) }
int creat64(const char *path, mode_t mode) { NEXT(int, creat64, (const char *, mode_t)); CREATE(real(p, mode)) }

FILE *fopen(const char *path, const char *m)
{
    NEXTP(FILE *, fopen, (const char *, const char *));
    if (fcreates(m)) { CREATE(real(p, m)) }
    LOOKUP(FILE *, NULL, real(p, m))
}
FILE *fopen64(const char *path, const char *m)
{
    NEXTP(FILE *, fopen64, (const char *, const char *));
    if (fcreates(m)) { CREATE(real(p, m)) }
    LOOKUP(FILE *, NULL, real(p, m))
}
FILE *freopen(const char *path, const char *m, FILE *f)
{
    NEXTP(FILE *, freopen, (const char *, const char *, FILE *));
    if (fcreates(m)) { CREATE(real(p, m, f)) }
    LOOKUP(FILE *, NULL, real(p, m, f))
}

/* ---- stat family (glibc 2.33+ names and the older __xstat ones) ---- */
int stat(const char *path, struct stat *st) { NEXT(int, stat, (const char *, struct stat *)); LOOKUP(int, -1, real(p, st)) }
int stat64(const char *path, struct stat64 *st) { NEXT(int, stat64, (const char *, struct stat64 *)); LOOKUP(int, -1, real(p, st)) }
int lstat(const char *path, struct stat *st) { NEXT(int, lstat, (const char *, struct stat *)); LOOKUP(int, -1, real(p, st)) }
int lstat64(const char *path, struct stat64 *st) { NEXT(int, lstat64, (const char *, struct stat64 *)); LOOKUP(int, -1, real(p, st)) }
int fstatat(int dirfd, const char *path, struct stat *st, int fl) { NEXT(int, fstatat, (int, const char *, struct stat *, int)); LOOKUP_AT(int, -1, real(dirfd, p, st, fl)) }
int fstatat64(int dirfd, const char *path, struct stat64 *st, int fl) { NEXT(int, fstatat64, (int, const char *, struct stat64 *, int)); LOOKUP_AT(int, -1, real(dirfd, p, st, fl)) }
int statx(int dirfd, const char *path, int fl, unsigned int mask, struct statx *st) { NEXT(int, statx, (int, const char *, int, unsigned int, struct statx *)); LOOKUP_AT(int, -1, real(dirfd, p, fl, mask, st)) }
int __xstat(int v, const char *path, struct stat *st) { NEXT(int, __xstat, (int, const char *, struct stat *)); LOOKUP(int, -1, real(v, p, st)) }
int __xstat64(int v, const char *path, struct stat64 *st) { NEXT(int, __xstat64, (int, const char *, struct stat64 *)); LOOKUP(int, -1, real(v, p, st)) }
int __lxstat(int v, const char *path, struct stat *st) { NEXT(int, __lxstat, (int, const char *, struct stat *)); LOOKUP(int, -1, real(v, p, st)) }
int __lxstat64(int v, const char *path, struct stat64 *st) { NEXT(int, __lxstat64, (int, const char *, struct stat64 *)); LOOKUP(int, -1, real(v, p, st)) }
int __fxstatat(int v, int dirfd, const char *path, struct stat *st, int fl) { NEXT(int, __fxstatat, (int, int, const char *, struct stat *, int)); LOOKUP_AT(int, -1, real(v, dirfd, p, st, fl)) }
int __fxstatat64(int v, int dirfd, const char *path, struct stat64 *st, int fl) { NEXT(int, __fxstatat64, (int, int, const char *, struct stat64 *, int)); LOOKUP_AT(int, -1, real(v, dirfd, p, st, fl)) }
int statfs(const char *path, struct statfs *st) { NEXT(int, statfs, (const char *, struct statfs *)); LOOKUP(int, -1, real(p, st)) }
int statfs64(const char *path, struct statfs64 *st) { NEXT(int, statfs64, (const char *, struct statfs64 *)); LOOKUP(int, -1, real(p, st)) }
int statvfs(const char *path, struct statvfs *st) { NEXT(int, statvfs, (const char *, struct statvfs *)); LOOKUP(int, -1, real(p, st)) }
int statvfs64(const char *path, struct statvfs64 *st) { NEXT(int, statvfs64, (const char *, struct statvfs64 *)); LOOKUP(int, -1, real(p, st)) }

int access(const char *path, int m) { NEXT(int, access, (const char *, int)); LOOKUP(int, -1, real(p, m)) }
int euidaccess(const char *path, int m) { NEXT(int, euidaccess, (const char *, int)); LOOKUP(int, -1, real(p, m)) }
int faccessat(int dirfd, const char *path, int m, int fl) { NEXT(int, faccessat, (int, const char *, int, int)); LOOKUP_AT(int, -1, real(dirfd, p, m, fl)) }

/* ---- folders ---- */
/* Mono's Directory.CreateDirectory walks the parents of a path by '/' only, so
 * for "C:\a\b" it asks for the last folder alone: a mapped path gets its
 * missing parents made here, as Directory.CreateDirectory does on Windows. */
int mkdir(const char *path, mode_t m)
{
    BUFS;
    NEXT(int, mkdir, (const char *, mode_t));
    const char *p = map(path, b1);
    int mapped = p != path;
    p = pre(p, b2);
    int r = real(p, m);
    if (r == -1 && errno == ENOENT && mapped) {
        char *c, *q = (p == b2) ? b2 : strcpy(b2, p);
        for (c = strchr(q + 1, '/'); c; c = strchr(c + 1, '/')) {
            *c = 0;
            if (real(q, m) == -1 && errno != EEXIST) { *c = '/'; errno = ENOENT; return -1; }
            *c = '/';
        }
        r = real(q, m);
    }
    return r;
}
int mkdirat(int dirfd, const char *path, mode_t m) { NEXT(int, mkdirat, (int, const char *, mode_t)); CREATE_AT(real(dirfd, p, m)) }
int rmdir(const char *path) { NEXT(int, rmdir, (const char *)); LOOKUP(int, -1, real(p)) }
int chdir(const char *path) { NEXT(int, chdir, (const char *)); LOOKUP(int, -1, real(p)) }
DIR *opendir(const char *path) { NEXTP(DIR *, opendir, (const char *)); LOOKUP(DIR *, NULL, real(p)) }
int inotify_add_watch(int fd, const char *path, uint32_t m) { NEXT(int, inotify_add_watch, (int, const char *, uint32_t)); LOOKUP(int, -1, real(fd, p, m)) }

/* ---- names ---- */
int unlink(const char *path) { NEXT(int, unlink, (const char *)); LOOKUP(int, -1, real(p)) }
int unlinkat(int dirfd, const char *path, int fl) { NEXT(int, unlinkat, (int, const char *, int)); LOOKUP_AT(int, -1, real(dirfd, p, fl)) }
int remove(const char *path) { NEXT(int, remove, (const char *)); LOOKUP(int, -1, real(p)) }
int truncate(const char *path, off_t n) { NEXT(int, truncate, (const char *, off_t)); LOOKUP(int, -1, real(p, n)) }
int truncate64(const char *path, off64_t n) { NEXT(int, truncate64, (const char *, off64_t)); LOOKUP(int, -1, real(p, n)) }
char *realpath(const char *path, char *res) { NEXTP(char *, realpath, (const char *, char *)); LOOKUP(char *, NULL, real(p, res)) }
ssize_t readlink(const char *path, char *b, size_t n) { NEXT(ssize_t, readlink, (const char *, char *, size_t)); LOOKUP(ssize_t, -1, real(p, b, n)) }
ssize_t readlinkat(int dirfd, const char *path, char *b, size_t n) { NEXT(ssize_t, readlinkat, (int, const char *, char *, size_t)); LOOKUP_AT(ssize_t, -1, real(dirfd, p, b, n)) }
int chmod(const char *path, mode_t m) { NEXT(int, chmod, (const char *, mode_t)); LOOKUP(int, -1, real(p, m)) }
int fchmodat(int dirfd, const char *path, mode_t m, int fl) { NEXT(int, fchmodat, (int, const char *, mode_t, int)); LOOKUP_AT(int, -1, real(dirfd, p, m, fl)) }
int chown(const char *path, uid_t u, gid_t g) { NEXT(int, chown, (const char *, uid_t, gid_t)); LOOKUP(int, -1, real(p, u, g)) }
int lchown(const char *path, uid_t u, gid_t g) { NEXT(int, lchown, (const char *, uid_t, gid_t)); LOOKUP(int, -1, real(p, u, g)) }
int utime(const char *path, const struct utimbuf *t) { NEXT(int, utime, (const char *, const struct utimbuf *)); LOOKUP(int, -1, real(p, t)) }
int utimes(const char *path, const struct timeval t[2]) { NEXT(int, utimes, (const char *, const struct timeval *)); LOOKUP(int, -1, real(p, t)) }
int lutimes(const char *path, const struct timeval t[2]) { NEXT(int, lutimes, (const char *, const struct timeval *)); LOOKUP(int, -1, real(p, t)) }
int utimensat(int dirfd, const char *path, const struct timespec t[2], int fl)
{
    NEXT(int, utimensat, (int, const char *, const struct timespec *, int));
    const char *raw = path;
    __asm__("" : "+r"(raw)); /* NULL (futimens) is kept despite glibc's nonnull */
    if (!raw) return real(dirfd, raw, t, fl);
    LOOKUP_AT(int, -1, real(dirfd, p, t, fl))
}

/* ---- two names: the old one looked up, the new one created ---- */
#define TWO(od, nd, call) \
    char o1[PATH_MAX], o2[PATH_MAX], n1[PATH_MAX], n2[PATH_MAX]; \
    const char *p = map(oldp, o1), *q = map(newp, n1); \
    if (at_ok(nd, q)) q = pre(q, n2); \
    int r = call; \
    if (r == -1 && at_ok(od, p)) { const char *f = again(p, o2); if (f) { p = f; r = call; } } \
    return r;
int rename(const char *oldp, const char *newp) { NEXT(int, rename, (const char *, const char *)); TWO(AT_FDCWD, AT_FDCWD, real(p, q)) }
int renameat(int od, const char *oldp, int nd, const char *newp) { NEXT(int, renameat, (int, const char *, int, const char *)); TWO(od, nd, real(od, p, nd, q)) }
int renameat2(int od, const char *oldp, int nd, const char *newp, unsigned int fl) { NEXT(int, renameat2, (int, const char *, int, const char *, unsigned int)); TWO(od, nd, real(od, p, nd, q, fl)) }
int link(const char *oldp, const char *newp) { NEXT(int, link, (const char *, const char *)); TWO(AT_FDCWD, AT_FDCWD, real(p, q)) }
int linkat(int od, const char *oldp, int nd, const char *newp, int fl) { NEXT(int, linkat, (int, const char *, int, const char *, int)); TWO(od, nd, real(od, p, nd, q, fl)) }
int symlink(const char *target, const char *path)
{
    char t1[PATH_MAX];
    NEXT(int, symlink, (const char *, const char *));
    const char *t = map(target, t1);
    CREATE(real(t, p))
}
int symlinkat(const char *target, int dirfd, const char *path)
{
    char t1[PATH_MAX];
    NEXT(int, symlinkat, (const char *, int, const char *));
    const char *t = map(target, t1);
    CREATE_AT(real(t, dirfd, p))
}

/* ---- programs started by path ---- */
int execve(const char *path, char *const argv[], char *const envp[]) { NEXT(int, execve, (const char *, char *const *, char *const *)); LOOKUP(int, -1, real(p, argv, envp)) }
int execv(const char *path, char *const argv[]) { NEXT(int, execv, (const char *, char *const *)); LOOKUP(int, -1, real(p, argv)) }
int execvp(const char *path, char *const argv[])
{
    NEXT(int, execvp, (const char *, char *const *));
    if (!strpbrk(path, "/\\:")) return real(path, argv); /* searched in PATH */
    LOOKUP(int, -1, real(p, argv))
}
