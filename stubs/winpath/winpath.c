/*
 * Stand-in for the Windows file system (not part of the program): an LD_PRELOAD library for
 * running the program and its tests under Mono on Linux. The program builds every path with
 * "\" and a C: drive; this turns each "\" into "/" in the path of the file calls that Mono makes,
 * so that C:\Rk2BinderInfo\ini\RkSystemCtl.ini lands in <working folder>/C:/Rk2BinderInfo/ini/.
 * Nothing else is changed. Built by start.sh and test.sh with the machine's gcc.
 */
#define _GNU_SOURCE
#include <dirent.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <limits.h>
#include <stdarg.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/time.h>
#include <unistd.h>
#include <utime.h>

#define REAL(name) static __typeof__(name) *real; if (!real) real = (__typeof__(name) *)dlsym(RTLD_NEXT, #name)

/* Returns path itself when it holds no "\", else a copy in buf with each "\" turned into "/". */
static const char *fix(const char *path, char *buf)
{
    char *p;
    if (path == NULL || strchr(path, '\\') == NULL || strlen(path) >= PATH_MAX)
        return path;
    for (p = strcpy(buf, path); *p; p++)
        if (*p == '\\')
            *p = '/';
    return buf;
}

int open(const char *path, int flags, ...)
{
    char buf[PATH_MAX];
    mode_t mode = 0;
    va_list ap;
    REAL(open);
    if (flags & (O_CREAT | O_TMPFILE)) {
        va_start(ap, flags);
        mode = va_arg(ap, mode_t);
        va_end(ap);
    }
    return real(fix(path, buf), flags, mode);
}

int stat(const char *path, struct stat *st) { char buf[PATH_MAX]; REAL(stat); return real(fix(path, buf), st); }
int lstat(const char *path, struct stat *st) { char buf[PATH_MAX]; REAL(lstat); return real(fix(path, buf), st); }
int access(const char *path, int mode) { char buf[PATH_MAX]; REAL(access); return real(fix(path, buf), mode); }
DIR *opendir(const char *path) { char buf[PATH_MAX]; REAL(opendir); return real(fix(path, buf)); }
int rmdir(const char *path) { char buf[PATH_MAX]; REAL(rmdir); return real(fix(path, buf)); }
int unlink(const char *path) { char buf[PATH_MAX]; REAL(unlink); return real(fix(path, buf)); }
int chmod(const char *path, mode_t mode) { char buf[PATH_MAX]; REAL(chmod); return real(fix(path, buf), mode); }
char *realpath(const char *path, char *resolved) { char buf[PATH_MAX]; REAL(realpath); return real(fix(path, buf), resolved); }
int utime(const char *path, const struct utimbuf *times) { char buf[PATH_MAX]; REAL(utime); return real(fix(path, buf), times); }
int utimes(const char *path, const struct timeval times[2]) { char buf[PATH_MAX]; REAL(utimes); return real(fix(path, buf), times); }

int rename(const char *from, const char *to)
{
    char buf1[PATH_MAX], buf2[PATH_MAX];
    REAL(rename);
    return real(fix(from, buf1), fix(to, buf2));
}

/* Mono sees C:\a\b as one name and makes no parents for it, so they are made here. */
int mkdir(const char *path, mode_t mode)
{
    char buf[PATH_MAX], *p;
    const char *fixed = fix(path, buf);
    REAL(mkdir);
    if (fixed == buf)
        for (p = buf + 1; *p; p++)
            if (*p == '/') {
                *p = '\0';
                real(buf, 0777);
                *p = '/';
            }
    return real(fixed, mode);
}
