/*
 * Stand-in for the five kernel32.dll calls that RawAccess makes (CreateFile, ReadFile, WriteFile,
 * SetFilePointer, CloseHandle), for Mono on Linux, loaded with LD_PRELOAD. Floppy drives and
 * USB sticks are devices that this machine lacks: a raw volume "\\.\X:" opens the file X.img in
 * the folder named by BOOTDISK_DRIVES, one file a drive letter; any other name is opened as a
 * plain path. A handle is the file descriptor plus 1, so that it is always 1 or more.
 */
#include <fcntl.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define GENERIC_WRITE 0x40000000u

long CreateFile(const char *name, unsigned access, unsigned share, long security, unsigned creation,
                unsigned flags, long template_file)
{
    char path[4096];
    const char *folder = getenv("BOOTDISK_DRIVES");
    int fd;

    if (strncmp(name, "\\\\.\\", 4) == 0 && strlen(name) == 6 && name[5] == ':') {
        if (folder == NULL)
            return -1;
        snprintf(path, sizeof path, "%s/%c.img", folder, name[4]);
        name = path;
    }
    fd = open(name, (access & GENERIC_WRITE) ? O_RDWR : O_RDONLY);
    return fd < 0 ? -1 : fd + 1;
}

int ReadFile(int handle, void *buffer, int count, int *done, long overlapped)
{
    ssize_t n = read(handle - 1, buffer, count);
    *done = n < 0 ? 0 : (int)n;
    return n >= 0;
}

int WriteFile(int handle, const void *buffer, int count, int *done, long overlapped)
{
    ssize_t n = write(handle - 1, buffer, count);
    *done = n < 0 ? 0 : (int)n;
    return n >= 0;
}

unsigned SetFilePointer(int handle, int distance, int *distance_high, int method)
{
    off_t offset = distance_high ? ((off_t)*distance_high << 32) | (unsigned)distance : distance;
    off_t at = lseek(handle - 1, offset, method);
    if (at < 0)
        return 0xFFFFFFFFu;
    if (distance_high)
        *distance_high = (int)(at >> 32);
    return (unsigned)at;
}

int CloseHandle(int handle)
{
    return close(handle - 1) == 0;
}
