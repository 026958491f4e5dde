/* Stand-in for the desktop's "open a document with its viewer" (Windows' ShellExecute), which Mono 6.8 lacks on
 * Linux: its Process.Start(document) first runs the document itself and, when that fails, returns before it hands
 * the document to xdg-open (w32process-unix.c keeps ret FALSE from the first try), so it always throws
 * Win32Exception ("Access denied" for a file). Loaded with LD_PRELOAD into mono, this library lets a document (a
 * readable regular file that is not executable and is no script, ELF or PE program) pass Mono's executable check,
 * and turns the execve of such a document into the execve of the viewer: $VISUALIZADOR (default xdg-open) with the
 * document as its argument. Process.Start then returns the viewer's process, as on Windows. A web address given to
 * Process.Start ("https://...") is looked up as a program under the working folder: it passes the same checks and
 * goes to the viewer as the address alone. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <fcntl.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

static int (*access_real)(const char *, int);
static int (*execve_real)(const char *, char *const[], char *const[]);

static int documento(const char *caminho) {
    struct stat st;
    char cabeca[4] = {0};
    int fd;
    if (!access_real) access_real = dlsym(RTLD_NEXT, "access");
    if (stat(caminho, &st) != 0 || !S_ISREG(st.st_mode)) return 0;
    if (access_real(caminho, R_OK) != 0 || access_real(caminho, X_OK) == 0) return 0;
    if ((fd = open(caminho, O_RDONLY)) < 0) return 0;
    if (read(fd, cabeca, sizeof cabeca) < 0) cabeca[0] = 0;
    close(fd);
    return !(cabeca[0] == '#' && cabeca[1] == '!') && memcmp(cabeca, "\177ELF", 4) != 0 && !(cabeca[0] == 'M' && cabeca[1] == 'Z');
}

/* A web address (Process.Start("https://...")): Mono looks for it as a program under the working folder. */
static const char *endereco(const char *caminho) {
    const char *u = strstr(caminho, "http://");
    return u ? u : strstr(caminho, "https://");
}

int access(const char *caminho, int modo) {
    if (!access_real) access_real = dlsym(RTLD_NEXT, "access");
    int r = access_real(caminho, modo);
    if (r != 0 && (((modo & X_OK) && documento(caminho)) || endereco(caminho))) return 0;
    return r;
}

int stat(const char *caminho, struct stat *st) {
    static int (*stat_real)(const char *, struct stat *);
    if (!stat_real) stat_real = dlsym(RTLD_NEXT, "stat");
    int r = stat_real(caminho, st);
    if (r != 0 && endereco(caminho)) {
        memset(st, 0, sizeof *st);
        st->st_mode = S_IFREG | 0755;
        return 0;
    }
    return r;
}

int execve(const char *caminho, char *const argv[], char *const envp[]) {
    if (!execve_real) execve_real = dlsym(RTLD_NEXT, "execve");
    const char *alvo = documento(caminho) ? caminho : endereco(caminho);
    if (alvo) {
        const char *visualizador = getenv("VISUALIZADOR");
        char *args[] = {(char *)(visualizador && *visualizador ? visualizador : "/usr/bin/xdg-open"), (char *)alvo, NULL};
        return execve_real(args[0], args, envp);
    }
    return execve_real(caminho, argv, envp);
}
