/*
 * Stand-in for kernel32's GetVolumeInformationA on Linux, for Mono's P/Invoke of "kernel32"
 * (PiracyDotNET's Piracy.GenerateSerialCode). It answers for the volume that holds the given path
 * (a Windows drive path such as "C:\" or an empty path means the root volume): the serial number is
 * the file system id of that volume, the name buffers are left empty, and the return value is
 * non-zero on success as the Windows call has it.
 */
#include <string.h>
#include <stdint.h>
#include <sys/statvfs.h>
#include <sys/vfs.h>

int GetVolumeInformationA(const char *root, char *volumeName, uint32_t volumeNameSize,
                          uint32_t *serial, uint32_t *maxComponentLength, uint32_t *flags,
                          char *fsName, uint32_t fsNameSize)
{
    struct statvfs sv;
    struct statfs sf;
    const char *path = (root && root[0] == '/') ? root : "/";
    if (statvfs(path, &sv) != 0 || statfs(path, &sf) != 0)
        return 0;
    if (serial) {
        uint32_t id[2];
        memcpy(id, &sf.f_fsid, sizeof id);
        *serial = id[0] ^ id[1];
        if (*serial == 0)
            *serial = (uint32_t)sv.f_fsid;
    }
    if (maxComponentLength) *maxComponentLength = (uint32_t)sv.f_namemax;
    if (flags) *flags = (uint32_t)sv.f_flag;
    if (volumeName && volumeNameSize > 0) volumeName[0] = 0;
    if (fsName && fsNameSize > 0) fsName[0] = 0;
    return 1;
}
