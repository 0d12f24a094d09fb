/* Stand-in for the lock program that LockingAppPath names (CursorLock.exe), which needs the
 * Windows host to confine the cursor. It writes the arguments it received as one line to its
 * standard output, ends at once for /U, and otherwise stays running, as the real one holds its
 * lock, until it is ended (cleanly on SIGTERM). Nothing is confined. */
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <strings.h>
#include <unistd.h>

static void end(int sig)
{
    _exit(0);
}

int main(int argc, char **argv)
{
    int unlock = 0;
    for (int i = 1; i < argc; i++) {
        printf(i > 1 ? " %s" : "%s", argv[i]);
        unlock |= strcasecmp(argv[i], "/U") == 0;
    }
    printf("\n");
    fflush(stdout);
    if (unlock) return 0;
    signal(SIGTERM, end);
    for (;;) pause();
}
