/*
 * Stand-in for the Windows DLLs that Mono lacks (user32.dll, gdi32.dll, winspool.drv), mapped for
 * RennoVel.exe by the dllmap entries in src/App.config on systems other than Windows.
 *
 * user32/gdi32: this desktop has no layered windows. SetWindowPos is a no-op, as Mono's own, and
 * the release calls take the handles they are given (null ones fail, as on Windows). GetDC,
 * CreateCompatibleDC and UpdateLayeredWindow are left out on purpose, so that the floating button
 * finds layered windows missing and paints with its transparency key.
 *
 * winspool: a spooler that collects each document's bytes and hands them to CUPS as one raw job
 * for the named printer (lp -d NAME -o raw). Calls fail (FALSE) where Windows would, e.g. for a
 * printer that CUPS does not know.
 */
#include <errno.h>
#include <spawn.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

typedef int BOOL;
#define TRUE 1
#define FALSE 0

/* ---- user32 / gdi32 ---- */

BOOL SetWindowPos(void *hWnd, void *hWndInsertAfter, int x, int y, int cx, int cy, unsigned int uFlags)
{
    return TRUE;
}

int ReleaseDC(void *hWnd, void *hDC) { return hDC != NULL; }
void *SelectObject(void *hDC, void *hObject) { return NULL; }
BOOL DeleteObject(void *hObject) { return hObject != NULL; }
BOOL DeleteDC(void *hDC) { return hDC != NULL; }

/* ---- winspool ---- */

typedef struct {
    char *pDocName;
    char *pOutputFile;
    char *pDatatype;
} DOC_INFO_1A;

typedef struct {
    char *name;
    char *title;
    char path[64];
    FILE *file;
} PRINTER;

/* Runs a program with its arguments, its output discarded, and returns its exit status, or -1. */
static int run(char *const argv[])
{
    pid_t pid;
    int status;
    posix_spawn_file_actions_t actions;
    posix_spawn_file_actions_init(&actions);
    posix_spawn_file_actions_addopen(&actions, 1, "/dev/null", 1, 0);
    posix_spawn_file_actions_addopen(&actions, 2, "/dev/null", 1, 0);
    int rc = posix_spawnp(&pid, argv[0], &actions, NULL, argv, environ);
    posix_spawn_file_actions_destroy(&actions);
    if (rc != 0 || waitpid(pid, &status, 0) < 0)
        return -1;
    return WIFEXITED(status) ? WEXITSTATUS(status) : -1;
}

BOOL OpenPrinterA(const char *pPrinterName, void **phPrinter, void *pDefault)
{
    if (pPrinterName == NULL || phPrinter == NULL) {
        errno = EINVAL;
        return FALSE;
    }
    char *const argv[] = {"lpstat", "-p", (char *)pPrinterName, NULL};
    if (run(argv) != 0) {
        errno = ENOENT;
        return FALSE;
    }
    PRINTER *p = calloc(1, sizeof(PRINTER));
    p->name = strdup(pPrinterName);
    *phPrinter = p;
    return TRUE;
}

BOOL StartDocPrinterA(void *hPrinter, int level, DOC_INFO_1A *pDocInfo)
{
    PRINTER *p = hPrinter;
    if (p == NULL || p->file != NULL) {
        errno = EINVAL;
        return FALSE;
    }
    strcpy(p->path, "/tmp/winspool-XXXXXX");
    int fd = mkstemp(p->path);
    if (fd < 0)
        return FALSE;
    p->file = fdopen(fd, "wb");
    p->title = strdup(pDocInfo != NULL && pDocInfo->pDocName != NULL ? pDocInfo->pDocName : "Document");
    return TRUE;
}

BOOL StartPagePrinter(void *hPrinter)
{
    PRINTER *p = hPrinter;
    return p != NULL && p->file != NULL;
}

BOOL EndPagePrinter(void *hPrinter)
{
    PRINTER *p = hPrinter;
    return p != NULL && p->file != NULL;
}

BOOL WritePrinter(void *hPrinter, void *pBuf, int cbBuf, int *pcWritten)
{
    PRINTER *p = hPrinter;
    if (p == NULL || p->file == NULL) {
        errno = EINVAL;
        return FALSE;
    }
    int written = (int)fwrite(pBuf, 1, (size_t)cbBuf, p->file);
    if (pcWritten != NULL)
        *pcWritten = written;
    return written == cbBuf;
}

BOOL EndDocPrinter(void *hPrinter)
{
    PRINTER *p = hPrinter;
    if (p == NULL || p->file == NULL) {
        errno = EINVAL;
        return FALSE;
    }
    fclose(p->file);
    p->file = NULL;
    char *const argv[] = {"lp", "-d", p->name, "-o", "raw", "-t", p->title, p->path, NULL};
    int rc = run(argv);
    unlink(p->path);
    free(p->title);
    p->title = NULL;
    return rc == 0;
}

BOOL ClosePrinter(void *hPrinter)
{
    PRINTER *p = hPrinter;
    if (p == NULL)
        return FALSE;
    if (p->file != NULL) {
        fclose(p->file);
        unlink(p->path);
    }
    free(p->title);
    free(p->name);
    free(p);
    return TRUE;
}
