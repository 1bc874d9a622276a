/* Stand-in for the Windows kernel32.dll calls that CncControl makes, for running it under Mono on
 * Linux: CreateFile/DeviceIoControl/CloseHandle answer the SMART identify query for
 * \\.\PhysicalDriveN with the serial number in the environment variable PHYSICALDRIVEN (unset: the
 * open fails), SetThreadExecutionState keeps the flags, and the modem-line ioctls that a
 * pseudo-terminal refuses are kept here so that Mono's SerialPort can open one.
 * Build: cc -shared -fPIC -o libKernel32.so kernel32.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/ioctl.h>

#define DRIVE_HANDLE 0x1000
#define SMART_GET_VERSION 0x74080
#define SMART_RCV_DRIVE_DATA 0x7C088
#define IDENTIFY 0xEC

static const char *drive_serial[16];
static int execution_state = (int)0x80000000;
static int modem_lines;

int CreateFile(const char *name, int access, int share, int security, int disposition, int flags, int template_file) {
    const char *number = strstr(name, "PhysicalDrive");
    char variable[32];
    if (number == NULL) return -1;
    int drive = atoi(number + strlen("PhysicalDrive"));
    if (drive < 0 || drive >= 16) return -1;
    snprintf(variable, sizeof variable, "PHYSICALDRIVE%d", drive);
    drive_serial[drive] = getenv(variable);
    return drive_serial[drive] == NULL ? -1 : DRIVE_HANDLE + drive;
}

int DeviceIoControl(int handle, int code, unsigned char *in, int in_size, unsigned char *out, int out_size, int *returned, int overlapped) {
    int drive = handle - DRIVE_HANDLE;
    if (drive < 0 || drive >= 16 || drive_serial[drive] == NULL) return 0;
    memset(out, 0, out_size);
    if (code == SMART_GET_VERSION && out_size >= 24) {
        out[0] = 1;                 /* version */
        out[3] = 1;                 /* device map: drive 0 present */
        out[4] = 7;                 /* capabilities: ATA, ATAPI, SMART */
        *returned = 24;
        return 1;
    }
    if (code == SMART_RCV_DRIVE_DATA && in_size >= 13 && in[10] == IDENTIFY && in[12] == drive && out_size >= 16 + 512) {
        unsigned char *identify = out + 16;
        size_t length = strlen(drive_serial[drive]);
        memset(identify + 20, ' ', 20);
        memcpy(identify + 20, drive_serial[drive], length > 20 ? 20 : length);
        for (int i = 20; i < 40; i += 2) {   /* ATA strings hold each byte pair swapped */
            unsigned char first = identify[i];
            identify[i] = identify[i + 1];
            identify[i + 1] = first;
        }
        *(int *)out = 512;
        *returned = 16 + 512;
        return 1;
    }
    return 0;
}

int CloseHandle(int handle) {
    return 1;
}

int SetThreadExecutionState(int flags) {
    int previous = execution_state;
    execution_state = flags;
    return previous;
}

int ioctl(int fd, unsigned long request, ...) {
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list list;
    va_start(list, request);
    void *argument = va_arg(list, void *);
    va_end(list);
    if (real_ioctl == NULL) real_ioctl = dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, argument);
    if (result == 0) return 0;
    switch (request) {
    case TIOCMGET: *(int *)argument = modem_lines; return 0;
    case TIOCMSET: modem_lines = *(int *)argument; return 0;
    case TIOCMBIS: modem_lines |= *(int *)argument; return 0;
    case TIOCMBIC: modem_lines &= ~*(int *)argument; return 0;
    }
    return result;
}
