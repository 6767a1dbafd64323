/* Stand-in for Windows' NetApi32.dll, which does not exist here. Built with
 * gcc -shared -fPIC -o libNetApi32.so NetApi32.c and found through LD_LIBRARY_PATH, it answers
 * the two calls of NetUseConnector. NetUseAdd "connects" a share when the remote name of the
 * structure it is given names an existing folder (0), else answers 53, the bad network path.
 * NetUseDel answers 0. Strings come as UTF-16, as the program passes them. */
#include <stddef.h>
#include <stdint.h>
#include <sys/stat.h>

typedef struct {
    uint16_t *local_name;
    uint16_t *remote_name;
    uint16_t *password;
    uint32_t status;
    int32_t asg_type;
    uint32_t ref_count;
    uint32_t use_count;
    uint16_t *user_name;
    uint16_t *domain_name;
} use_info;

uint32_t NetUseAdd(uint16_t *server, uint32_t level, use_info *buf, uint32_t *parm_err)
{
    char path[4096];
    size_t i;
    struct stat st;

    if (buf == 0 || buf->remote_name == 0)
        return 53;
    for (i = 0; buf->remote_name[i] != 0 && i < sizeof path - 1; i++) {
        uint16_t c = buf->remote_name[i];
        path[i] = c == '\\' ? '/' : (c < 128 ? (char)c : '?');
    }
    path[i] = 0;
    return stat(path, &st) == 0 && S_ISDIR(st.st_mode) ? 0 : 53;
}

uint32_t NetUseDel(uint16_t *server, uint16_t *use_name, uint32_t force)
{
    return 0;
}
