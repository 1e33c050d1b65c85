/* Stand-in for the Windows shell32.dll on Linux: ShellExecuteA, the one entry point ImgContrast
 * calls (SaveTips.vb opens the saved picture and its folder with it). The file or folder is handed
 * to this machine's opener, xdg-open, which runs on its own; "\" in the Windows-style path becomes
 * "/". As on Windows, a value above 32 means it started; 2 means no such file, 31 no opener. */
#include <spawn.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

static char *unix_path(const char *p) {
    char *s = strdup(p), *c;
    for (c = s; *c; c++)
        if (*c == '\\') *c = '/';
    return s;
}

int ShellExecuteA(int hwnd, const char *op, const char *file, const char *params, const char *dir, int show) {
    char *path, *argv[3];
    pid_t child, opener;
    int status, ret = 42;
    (void)hwnd; (void)params; (void)show;
    if (file == NULL || (op != NULL && strcmp(op, "open") != 0 && strcmp(op, "explore") != 0)) return 31;
    path = unix_path(file);
    if (access(path, F_OK) != 0) { free(path); return 2; }
    argv[0] = "xdg-open"; argv[1] = path; argv[2] = NULL;
    /* The opener is started from a child that exits at once, so it is not left as our zombie. */
    child = fork();
    if (child == 0) {
        if (dir != NULL && *dir) { char *d = unix_path(dir); if (chdir(d) != 0) _exit(2); }
        _exit(posix_spawnp(&opener, "xdg-open", NULL, NULL, argv, environ) == 0 ? 0 : 31);
    }
    if (child < 0) ret = 31;
    else if (waitpid(child, &status, 0) == child && (!WIFEXITED(status) || WEXITSTATUS(status) != 0))
        ret = WIFEXITED(status) ? WEXITSTATUS(status) : 31;
    free(path);
    return ret;
}
