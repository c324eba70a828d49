/* Stand-in for the two calls that AppExecManager makes into Windows CE's core library
 * (Coredll.dll), which this machine lacks. It is C, not Visual Basic, because Mono loads it as
 * the native library libCoredll.so beside the program.
 *
 * A named event is a file /tmp/<name>.event that every handle holds with a shared flock.
 * CreateEvent leaves errno (Mono's last error) at 0 when no other handle, in this process or
 * another, holds the name, and sets it to 183 (ERROR_ALREADY_EXISTS) when one does.
 * CloseHandle closes the handle, releasing the name once no handle holds it. */
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <sys/file.h>
#include <unistd.h>

intptr_t CreateEvent(void *attributes, int manualReset, int initialState, const char *name)
{
    char path[4096];
    int fd, exists;

    (void)attributes; (void)manualReset; (void)initialState;
    snprintf(path, sizeof path, "/tmp/%s.event", name ? name : "");
    fd = open(path, O_RDWR | O_CREAT | O_CLOEXEC, 0666);
    if (fd < 0)
        return 0;
    exists = flock(fd, LOCK_EX | LOCK_NB) != 0;
    flock(fd, LOCK_SH);
    errno = exists ? 183 : 0;
    return fd;
}

int CloseHandle(intptr_t handle)
{
    return close((int)handle) == 0;
}
