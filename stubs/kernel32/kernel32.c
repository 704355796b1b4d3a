/* Stand-in for the Windows function GetVolumeInformationA (kernel32.dll), which clsPiracy
 * declares and which Mono cannot load on Linux. Built as libkernel32.so, where Mono looks for
 * "kernel32". The volume serial is the file system id (statvfs) of the volume that holds the
 * root path, or of the current directory's volume when the root is empty. Each VB Long is a
 * 64-bit integer passed by reference. Returns non-zero on success, 0 when the path cannot be read. */
#include <stdint.h>
#include <sys/statvfs.h>

int GetVolumeInformationA(const char *root, char *volumeName, int64_t *volumeNameSize,
                          int64_t *serial, int64_t *maxComponentLength, int64_t *flags,
                          char *fileSystemName, int64_t *fileSystemNameSize)
{
    struct statvfs st;
    if (statvfs((root && *root) ? root : ".", &st) != 0)
        return 0;
    if (volumeName && *volumeNameSize > 0)
        volumeName[0] = '\0';
    if (fileSystemName && *fileSystemNameSize > 0)
        fileSystemName[0] = '\0';
    *serial = (int64_t)st.f_fsid;
    *maxComponentLength = (int64_t)st.f_namemax;
    *flags = (int64_t)st.f_flag;
    return 1;
}
