/* Stand-in for the Pocket PC's native coredll.dll: the calls that Form1 declares, built with gcc into
   libcoredll.so (copied as libCoreDll.dll.so too), over this machine's files. Form1's declarations set no
   CharSet, so Mono hands the strings in as char*. */
#include <errno.h>
#include <fcntl.h>
#include <stdio.h>
#include <string.h>
#include <sys/file.h>
#include <unistd.h>

#define ERROR_NOT_SUPPORTED 50
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_ALREADY_EXISTS 183
#define IOCTL_HAL_GET_DEVICEID 0x01010054

static int last_error;

int GetLastError(void) { return last_error; }

/* A named lock held until the process ends: a lock file in /tmp. When a lock of that name is held
   already, by this process or another, the handle still comes back and the last error is 183. */
int CreateMutexW(void *attributes, int initial_owner, const char *name)
{
    char path[512];
    snprintf(path, sizeof path, "/tmp/%s.mutex", name);
    int fd = open(path, O_RDWR | O_CREAT, 0666);
    if (fd < 0) { last_error = errno; return 0; }
    last_error = flock(fd, LOCK_EX | LOCK_NB) == 0 ? 0 : ERROR_ALREADY_EXISTS;
    return fd + 1;
}

static void put32(unsigned char *at, int value) { memcpy(at, &value, 4); }

/* IOCTL_HAL_GET_DEVICEID: a DEVICE_ID (dwSize, preset offset and length, platform offset and length,
   then the bytes) built from /etc/machine-id: its first 8 bytes are the preset ID, the next 8 the
   platform ID. Errors go to errno, which Mono hands to Marshal.GetLastWin32Error. */
int KernelIoControl(int code, void *in, int in_size, unsigned char *out, int out_size, int *returned)
{
    unsigned char id[16];
    char hex[33] = {0};
    const int size = 20 + sizeof id;
    if (code != IOCTL_HAL_GET_DEVICEID) { errno = ERROR_NOT_SUPPORTED; return 0; }
    FILE *f = fopen("/etc/machine-id", "r");
    if (!f || fread(hex, 1, 32, f) != 32) { if (f) fclose(f); errno = ERROR_NOT_SUPPORTED; return 0; }
    fclose(f);
    for (int i = 0; i < 16; i++) sscanf(hex + 2 * i, "%2hhx", &id[i]);
    if (out_size < size) {
        if (out_size >= 4) put32(out, size);
        errno = ERROR_INSUFFICIENT_BUFFER;
        return 0;
    }
    put32(out, size);
    put32(out + 4, 20); put32(out + 8, 8);
    put32(out + 12, 28); put32(out + 16, 8);
    memcpy(out + 20, id, sizeof id);
    if (returned) *returned = size;
    return 1;
}

/* CreateFile, ReadFile, WriteFile and CloseHandle over open, read, write and close of the named
   path (a device such as a serial port, or a plain file); -1 when it can't be opened. */
int CreateFile(const char *name, unsigned access, int share, int security, int disposition, int flags, int template_file)
{
    int mode = (access & 0x80000000u) && (access & 0x40000000u) ? O_RDWR : (access & 0x40000000u) ? O_WRONLY : O_RDONLY;
    switch (disposition) {
    case 1: mode |= O_CREAT | O_EXCL; break;  /* CREATE_NEW */
    case 2: mode |= O_CREAT | O_TRUNC; break; /* CREATE_ALWAYS */
    case 4: mode |= O_CREAT; break;           /* OPEN_ALWAYS */
    case 5: mode |= O_TRUNC; break;           /* TRUNCATE_EXISTING */
    }                                         /* 3, OPEN_EXISTING: the path must be there */
    return open(name, mode, 0666);
}

int ReadFile(int handle, void *buffer, int count, int *read_count, int *overlapped)
{
    int n = read(handle, buffer, count);
    if (read_count) *read_count = n < 0 ? 0 : n;
    return n >= 0;
}

int WriteFile(int handle, const void *buffer, int count, int *written, int overlapped)
{
    int n = write(handle, buffer, count);
    if (written) *written = n < 0 ? 0 : n;
    return n >= 0;
}

int CloseHandle(int handle) { return close(handle) == 0; }
