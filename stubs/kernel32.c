/*
 * Stand-in for kernel32.dll's CopyFileEx, for running M3USync where there is no Windows.
 * It does the copy for real, as FormMain declares and uses it: the "\" of both paths turn into
 * "/", the file is copied in chunks with the progress routine called after each one, a non-zero
 * cancel flag stops the copy and removes the partial file, and the copy keeps the source's
 * modification time. An existing destination is overwritten. Returns non-zero on success.
 */
#define _GNU_SOURCE
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

typedef int (*CopyProgressRoutine)(long long totalFileSize, long long totalBytesTransferred,
                                   long long streamSize, long long streamBytesTransferred,
                                   int dwStreamNumber, int dwCallbackReason, int hSourceFile,
                                   int hDestinationFile, int lpData);

static char *unix_path(const char *path)
{
    char *copy = strdup(path), *c;
    for (c = copy; *c; c++)
        if (*c == '\\')
            *c = '/';
    return copy;
}

int CopyFileEx(const char *lpExistingFileName, const char *lpNewFileName,
               CopyProgressRoutine lpProgressRoutine, int lpData, int *pbCancel, int dwCopyFlags)
{
    char *src = unix_path(lpExistingFileName), *dst = unix_path(lpNewFileName);
    FILE *in = fopen(src, "rb"), *out = NULL;
    struct stat st;
    char chunk[65536];
    size_t n;
    long long done = 0;
    int ok = 0;

    if (in && fstat(fileno(in), &st) == 0 && (out = fopen(dst, "wb")) != NULL) {
        ok = 1;
        while ((n = fread(chunk, 1, sizeof chunk, in)) > 0) {
            if (fwrite(chunk, 1, n, out) != n) {
                ok = 0;
                break;
            }
            done += n;
            if (lpProgressRoutine)
                lpProgressRoutine(st.st_size, done, st.st_size, done, 1, 0, 0, 0, lpData);
            if (pbCancel && *pbCancel) {
                ok = 0;
                break;
            }
        }
        if (ferror(in))
            ok = 0;
    }
    if (in)
        fclose(in);
    if (out) {
        if (fclose(out) != 0)
            ok = 0;
        if (ok) {
            struct timespec times[2] = { st.st_atim, st.st_mtim };
            utimensat(AT_FDCWD, dst, times, 0);
        } else {
            remove(dst);
        }
    }
    free(src);
    free(dst);
    return ok;
}
