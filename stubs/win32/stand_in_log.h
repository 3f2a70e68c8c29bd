/* Shared by the Windows stand-ins in this folder: writes the line that a stand-in made for a call
 * to standard output, and appends it to the file named by WIN32_STAND_IN_LOG when that is set. */
#include <stdio.h>
#include <stdlib.h>

static void write_stand_in_line(const char *line)
{
    const char *log = getenv("WIN32_STAND_IN_LOG");

    fputs(line, stdout);
    fflush(stdout);
    if (log != NULL && *log != '\0') {
        FILE *f = fopen(log, "a");
        if (f != NULL) {
            fputs(line, f);
            fclose(f);
        }
    }
}
