/*
 * Stand-in for the kernel32.dll functions that the jobs reach:
 * - GetTickCount: milliseconds since the system started (003 TimeCounter.vb, before every claim file).
 * - Sleep (003 kenshin_zip.vb).
 * - GetTempFileNameA / DeleteFileA: the write test of the output drive (003 FDoutMonths.vb:609-617,
 *   FDoutSeikyuMonth.vb:524-532): GetTempFileNameA(dir, prefix, 0, buffer) creates the empty file
 *   dir\<prefix, 3 chars><hex number>.tmp and writes that name into the buffer (0 when it can't be made).
 * - GetSystemDirectoryA (003 kenshin_xml.vb GetMSXMLMajorVersionNumber): the system folder is the DRS
 *   folder /drs/win3, where the start command installs the programs with the stand-ins of the Windows DLLs.
 * Mono passes strings as UTF-8; a VB "ByVal s As String" buffer comes back to VB whole (its length in
 * bytes), so what is written here ends with a NUL and leaves the rest of the buffer as it was, as on
 * Windows. Paths may hold backslashes and drive letters (a drive letter is a folder "X:" in the current
 * folder); they are opened with '/' for '\'.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

/* A copy of the path with '/' for '\'. */
static char *unix_path(const char *path)
{
    char *p = strdup(path);
    for (char *c = p; *c; c++)
        if (*c == '\\')
            *c = '/';
    return p;
}

unsigned int GetTickCount(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_BOOTTIME, &ts);
    return (unsigned int)((unsigned long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000);
}

void Sleep(unsigned int milliseconds)
{
    struct timespec ts = { milliseconds / 1000, (long)(milliseconds % 1000) * 1000000 };
    while (nanosleep(&ts, &ts) == -1 && errno == EINTR)
        ;
}

/* uUnique is 0 at every caller: a number is chosen from the clock and the file is created. */
unsigned int GetTempFileNameA(const char *path, const char *prefix, unsigned int unique, char *buffer)
{
    size_t n = strlen(path);
    const char *sep = (n && (path[n - 1] == '\\' || path[n - 1] == '/')) ? "" : "\\";
    unsigned int start = GetTickCount();
    (void)unique;
    for (unsigned int i = 0; i < 0xFFFF; i++) {
        unsigned int number = (start + i) % 0xFFFF + 1;
        char name[PATH_MAX];
        snprintf(name, sizeof name, "%s%s%.3s%X.tmp", path, sep, prefix, number);
        char *file = unix_path(name);
        int fd = open(file, O_CREAT | O_EXCL | O_WRONLY, 0666);
        int err = errno;
        free(file);
        if (fd >= 0) {
            close(fd);
            strcpy(buffer, name);
            return number;
        }
        if (err != EEXIST)
            return 0;
    }
    return 0;
}

int DeleteFileA(const char *name)
{
    char *file = unix_path(name);
    int ok = unlink(file) == 0;
    free(file);
    return ok;
}

unsigned int GetSystemDirectoryA(char *buffer, unsigned int size)
{
    static const char dir[] = "/drs/win3";
    if (size < sizeof dir)
        return sizeof dir;
    memcpy(buffer, dir, sizeof dir);
    return sizeof dir - 1;
}
