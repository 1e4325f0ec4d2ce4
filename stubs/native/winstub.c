/* Stand-in for the two Windows DLL functions the programs call (wininet.dll
   InternetGetConnectedState, kernel32.dll GetVolumeInformation), which do not
   exist on Linux. Built by the build into the output folder and mapped to the
   DLL names by <dllmap> in each program's .exe.config. */
#include <ifaddrs.h>
#include <net/if.h>
#include <string.h>
#include <sys/statvfs.h>

#define INTERNET_CONNECTION_LAN 0x02
#define INTERNET_RAS_INSTALLED 0x10
#define INTERNET_CONNECTION_CONFIGURED 0x40

/* Connected when a network interface other than loopback is up and running. */
int InternetGetConnectedState(int *flags, int reserved)
{
    struct ifaddrs *list, *i;
    int up = 0;
    (void)reserved;
    if (getifaddrs(&list) == 0) {
        for (i = list; i; i = i->ifa_next)
            if ((i->ifa_flags & IFF_UP) && (i->ifa_flags & IFF_RUNNING) && !(i->ifa_flags & IFF_LOOPBACK))
                up = 1;
        freeifaddrs(list);
    }
    if (flags)
        *flags = up ? (INTERNET_CONNECTION_LAN | INTERNET_RAS_INSTALLED | INTERNET_CONNECTION_CONFIGURED)
                    : INTERNET_RAS_INSTALLED;
    return up;
}

/* Serial number of the volume: the file system id of "/" for a drive letter
   ("C:\"), of the path itself otherwise. */
int GetVolumeInformation(const char *root, char *name, int nameSize, int *serial,
                         int *maxComponent, int *fsFlags, char *fsName, int fsNameSize)
{
    struct statvfs st;
    const char *path = (root && strlen(root) >= 2 && root[1] == ':') ? "/" : (root ? root : "/");
    (void)name; (void)nameSize; (void)fsName; (void)fsNameSize;
    if (statvfs(path, &st) != 0)
        return 0;
    if (serial)
        *serial = (int)(unsigned int)st.f_fsid;
    if (maxComponent)
        *maxComponent = (int)st.f_namemax;
    if (fsFlags)
        *fsFlags = 0;
    return 1;
}
