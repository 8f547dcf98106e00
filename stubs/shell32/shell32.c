/* A plain stand-in for the Windows shell's ShellExecute (shell32.dll), built to libshell32.so
 * beside the programs, where Mono finds it. An .exe is started with mono and its parameters;
 * any other file, folder or address is written to standard output as what would be opened.
 * The result is above 32 when the target exists, else 2 (file not found), as ShellExecute's. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <unistd.h>
#include <sys/stat.h>
#include <sys/wait.h>

#define MAX_ARGS 64

/* Windows paths: ".\x" and "a\b" become "./x" and "a/b". */
static char *unix_path(const char *path)
{
    char *copy = strdup(path ? path : "");
    for (char *c = copy; *c; c++)
        if (*c == '\\') *c = '/';
    return copy;
}

/* Splits the parameters at blanks outside double quotes, dropping the quotes. */
static int split_parameters(char *text, char **args, int max)
{
    int count = 0;
    char *out = text;
    while (*text && count < max) {
        while (*text == ' ') text++;
        if (!*text) break;
        args[count++] = out;
        int quoted = 0;
        while (*text && (quoted || *text != ' ')) {
            if (*text == '"') quoted = !quoted;
            else *out++ = *text;
            text++;
        }
        if (*text) text++;
        *out++ = '\0';
    }
    return count;
}

int ShellExecute(int hwnd, const char *operation, const char *file, const char *parameters,
                 const char *directory, int show)
{
    (void)hwnd; (void)operation; (void)directory; (void)show;
    char *target = unix_path(file);
    struct stat info;
    int exists = stat(target, &info) == 0;
    size_t length = strlen(target);

    if (exists && length > 4 && strcasecmp(target + length - 4, ".exe") == 0) {
        char *text = strdup(parameters ? parameters : "");
        char *args[MAX_ARGS + 3] = { "mono", target };
        int count = split_parameters(text, args + 2, MAX_ARGS);
        args[count + 2] = NULL;
        pid_t child = fork();
        if (child == 0) {
            /* The grandchild runs the program; the child ends at once so nothing waits on it. */
            if (fork() == 0) {
                setsid();
                execvp("mono", args);
                _exit(127);
            }
            _exit(0);
        }
        if (child > 0) waitpid(child, NULL, 0);
        free(text);
    } else {
        printf("ShellExecute: open %s\n", target);
        fflush(stdout);
    }
    free(target);
    return exists ? 42 : 2;
}
