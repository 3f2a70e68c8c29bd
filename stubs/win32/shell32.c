/* Stand-in for the Windows shell's ShellExecuteA (shell32.dll), built as libshell32.so beside
 * laptopTracker.exe, where Mono finds it for Declare ... Lib "shell32.dll". It opens nothing: it
 * writes the verb, file and show command it was asked for as one line to standard output, and
 * appends that line to the file named by WIN32_STAND_IN_LOG when that is set. */
#include <stdio.h>
#include "stand_in_log.h"
#include <string.h>
#include <unistd.h>

#define SE_ERR_FNF 2
#define SE_OK 42

static int is_url(const char *file)
{
    const char *p = file;
    while ((*p >= 'a' && *p <= 'z') || (*p >= 'A' && *p <= 'Z'))
        p++;
    return p - file > 1 && strncmp(p, "://", 3) == 0;
}

int ShellExecuteA(int hwnd, const char *verb, const char *file, const char *parameters,
                  const char *directory, int show)
{
    char line[4096];
    char path[4096];
    size_t i;

    snprintf(line, sizeof line, "ShellExecuteA verb=\"%s\" file=\"%s\" show=%d\n",
             verb ? verb : "", file ? file : "", show);
    write_stand_in_line(line);

    if (file == NULL)
        return SE_ERR_FNF;
    if (is_url(file))
        return SE_OK;
    snprintf(path, sizeof path, "%s", file);
    for (i = 0; path[i] != '\0'; i++)
        if (path[i] == '\\')
            path[i] = '/';
    return access(path, F_OK) == 0 ? SE_OK : SE_ERR_FNF;
}
