/* Stand-in for the Windows DLLs (kernel32, shell32, wininet) that Win32Help calls, for Mono on
 * Linux. It answers only those four entry points, from what this machine can tell. Mono passes
 * CharSet.Auto strings as UTF-8. Mono finds it through Teldelix.dll.config beside Teldelix.dll. */
#include <dirent.h>
#include <mntent.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/statvfs.h>

#define SHGFI_SMALLICON 0x1
#define SHGFI_ICON 0x100
#define INTERNET_CONNECTION_LAN 0x2

typedef struct {
    void *hIcon;
    int iIcon;
    int dwAttributes;
    char szDisplayName[260];
    char szTypeName[80];
} SHFILEINFO;

int GetDiskFreeSpaceEx(const char *path, long long *freeToCaller, long long *total, long long *totalFree)
{
    struct statvfs s;
    if (statvfs(path, &s) != 0)
        return 0;
    if (freeToCaller) *freeToCaller = (long long)s.f_bavail * s.f_frsize;
    if (total) *total = (long long)s.f_blocks * s.f_frsize;
    if (totalFree) *totalFree = (long long)s.f_bfree * s.f_frsize;
    return 1;
}

/* The volume name is the source of the mount that holds the path, such as /dev/sda1. */
int GetVolumeInformation(const char *root, char *name, int nameSize, int *serial, int *maxComponent,
    int *flags, char *fsName, int fsNameSize)
{
    char real[4096];
    size_t best = 0;
    struct mntent *m;
    FILE *f;
    if (!realpath(root, real) || !(f = setmntent("/proc/mounts", "r")))
        return 0;
    while ((m = getmntent(f))) {
        size_t n = strlen(m->mnt_dir);
        if (strncmp(real, m->mnt_dir, n) == 0 && (real[n] == '/' || real[n] == 0 || n == 1) && n >= best) {
            best = n;
            if (name && nameSize > 0) snprintf(name, nameSize, "%s", m->mnt_fsname);
            if (fsName && fsNameSize > 0) snprintf(fsName, fsNameSize, "%s", m->mnt_type);
        }
    }
    endmntent(f);
    if (serial) *serial = 0;
    if (maxComponent) *maxComponent = 255;
    if (flags) *flags = 0;
    return best > 0;
}

/* An icon handle tells the kind of file (folder, program, file) and the size asked for; a path
 * that does not exist has none. */
void *SHGetFileInfo(const char *path, int attributes, SHFILEINFO *info, int size, int flags)
{
    struct stat s;
    if (stat(path, &s) != 0)
        return 0;
    if (flags & SHGFI_ICON) {
        info->iIcon = S_ISDIR(s.st_mode) ? 1 : (s.st_mode & S_IXUSR) ? 2 : 3;
        info->hIcon = (void *)(long)(info->iIcon * 2 + ((flags & SHGFI_SMALLICON) ? 1 : 0));
    }
    return (void *)1;
}

/* Connected when a network interface other than loopback is up. */
int InternetGetConnectedState(int *description, int reserved)
{
    char path[512], state[16];
    int up = 0;
    struct dirent *e;
    DIR *d = opendir("/sys/class/net");
    if (!d)
        return 0;
    while (!up && (e = readdir(d))) {
        FILE *f;
        if (e->d_name[0] == '.' || strcmp(e->d_name, "lo") == 0)
            continue;
        snprintf(path, sizeof path, "/sys/class/net/%s/operstate", e->d_name);
        if ((f = fopen(path, "r"))) {
            up = fgets(state, sizeof state, f) && strncmp(state, "up", 2) == 0;
            fclose(f);
        }
    }
    closedir(d);
    if (description) *description = up ? INTERNET_CONNECTION_LAN : 0;
    return up;
}
