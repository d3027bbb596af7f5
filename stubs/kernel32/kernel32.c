/* Stand-in for kernel32.dll's GetVolumeInformation: not Windows. The one Windows DLL call the
 * program makes (src/recursos/GetVol.vb, a VB Declare: ANSI strings, ByRef Integer as int *).
 * Built as libkernel32.so and mapped to "kernel32.dll" by a <dllmap> in the program's .exe.config.
 * It returns the real serial of the volume: the file system id that statvfs gives, folded into the
 * 32 bits of a Windows volume serial. A drive root ("c:\") means the root volume "/"; any other path
 * is that path's volume. Volume and file-system names come back empty. Returns 0 when statvfs fails.
 */
#include <string.h>
#include <sys/statvfs.h>

static void empty(char *buffer, int size)
{
    if (buffer && size > 0)
        buffer[0] = '\0';
}

int GetVolumeInformation(const char *rootPathName, char *volumeNameBuffer, int volumeNameSize,
                         unsigned int *volumeSerialNumber, unsigned int *maximumComponentLength,
                         unsigned int *fileSystemFlags, char *fileSystemNameBuffer, int fileSystemNameSize)
{
    struct statvfs vfs;
    const char *path = rootPathName;
    unsigned long long fsid;

    if (!path || (strlen(path) >= 2 && path[1] == ':' && (path[2] == '\0' || path[3] == '\0')))
        path = "/";
    if (statvfs(path, &vfs) != 0)
        return 0;

    fsid = (unsigned long long) vfs.f_fsid;
    if (volumeSerialNumber)
        *volumeSerialNumber = (unsigned int) (fsid ^ (fsid >> 32));
    if (maximumComponentLength)
        *maximumComponentLength = (unsigned int) vfs.f_namemax;
    if (fileSystemFlags)
        *fileSystemFlags = 0;
    empty(volumeNameBuffer, volumeNameSize);
    empty(fileSystemNameBuffer, fileSystemNameSize);
    return 1;
}
