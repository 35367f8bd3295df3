/*
 * Stand-in for the Windows DLL iphlpapi.dll, which this machine lacks.
 * Built into libiphlpapi.so, which Mono loads for DllImport("iphlpapi.dll").
 * It holds only the member that src/IPHelpers.vb calls, GetExtendedTcpTable,
 * and answers it from this machine's /proc/net/tcp and /proc/<pid>/fd.
 */
#include <dirent.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

#define NO_ERROR 0
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define AF_INET_WINDOWS 2
#define TCP_TABLE_OWNER_PID_ALL 5

/* One row of MIB_TCPTABLE_OWNER_PID: six 4-byte fields, as IPHelpers reads them. */
typedef struct {
    uint32_t state;
    uint32_t localAddress;
    uint8_t localPort[4];
    uint32_t remoteAddress;
    uint8_t remotePort[4];
    uint32_t pid;
} TcpRow;

typedef struct {
    TcpRow row;
    unsigned long inode;
    unsigned localPort, remotePort;
} Connection;

/* MIB_TCP_STATE numbers, indexed by the kernel's TCP state number. */
static const uint32_t mibState[] = {0, 5, 3, 4, 6, 7, 11, 1, 8, 10, 2, 9};

static void putPort(uint8_t *field, unsigned port)
{
    field[0] = (uint8_t)(port >> 8);
    field[1] = (uint8_t)port;
    field[2] = field[3] = 0;
}

/* Gives each connection the PID of the process holding its socket inode. */
static void findOwners(Connection *list, size_t count)
{
    DIR *proc = opendir("/proc");
    struct dirent *entry;
    if (!proc) return;
    while ((entry = readdir(proc)) != NULL) {
        char path[600], link[64];
        DIR *fds;
        struct dirent *fd;
        unsigned long inode;
        uint32_t pid = (uint32_t)strtoul(entry->d_name, NULL, 10);
        if (pid == 0) continue;
        snprintf(path, sizeof path, "/proc/%s/fd", entry->d_name);
        if ((fds = opendir(path)) == NULL) continue;
        while ((fd = readdir(fds)) != NULL) {
            ssize_t n;
            snprintf(path, sizeof path, "/proc/%s/fd/%s", entry->d_name, fd->d_name);
            n = readlink(path, link, sizeof link - 1);
            if (n <= 0) continue;
            link[n] = '\0';
            if (sscanf(link, "socket:[%lu]", &inode) != 1) continue;
            for (size_t i = 0; i < count; i++)
                if (list[i].inode == inode && list[i].row.pid == 0) list[i].row.pid = pid;
        }
        closedir(fds);
    }
    closedir(proc);
}

static int compareOrder(uint32_t a, uint32_t b)
{
    return a < b ? -1 : a > b;
}

/* Sorts by local address, local port, remote address, remote port. */
static int compareConnections(const void *left, const void *right)
{
    const Connection *a = left, *b = right;
    int c = compareOrder(__builtin_bswap32(a->row.localAddress), __builtin_bswap32(b->row.localAddress));
    if (!c) c = compareOrder(a->localPort, b->localPort);
    if (!c) c = compareOrder(__builtin_bswap32(a->row.remoteAddress), __builtin_bswap32(b->row.remoteAddress));
    if (!c) c = compareOrder(a->remotePort, b->remotePort);
    return c;
}

uint32_t GetExtendedTcpTable(void *pTcpTable, uint32_t *pdwSize, int32_t bOrder,
                             uint32_t ulAf, int32_t TableClass, uint32_t Reserved)
{
    FILE *file;
    char line[512];
    Connection *list = NULL;
    size_t count = 0, owned = 0, capacity = 0;
    uint32_t needed;
    (void)Reserved;

    if (ulAf != AF_INET_WINDOWS || TableClass != TCP_TABLE_OWNER_PID_ALL || pdwSize == NULL)
        return ERROR_INVALID_PARAMETER;
    if ((file = fopen("/proc/net/tcp", "r")) == NULL)
        return ERROR_INVALID_PARAMETER;
    fgets(line, sizeof line, file); /* column headings */
    while (fgets(line, sizeof line, file)) {
        Connection c;
        unsigned local, remote, state;
        memset(&c, 0, sizeof c);
        /* The addresses are printed as the kernel holds them: network-order bytes read as one number. */
        if (sscanf(line, " %*d: %x:%x %x:%x %x %*s %*s %*s %*u %*u %lu",
                   &local, &c.localPort, &remote, &c.remotePort, &state, &c.inode) != 6)
            continue;
        if (c.inode == 0) continue;
        c.row.state = state < sizeof mibState / sizeof mibState[0] ? mibState[state] : 0;
        c.row.localAddress = local;
        c.row.remoteAddress = remote;
        putPort(c.row.localPort, c.localPort);
        putPort(c.row.remotePort, c.remotePort);
        if (count == capacity) {
            Connection *grown = realloc(list, (capacity = capacity ? capacity * 2 : 64) * sizeof *list);
            if (!grown) { free(list); fclose(file); return ERROR_INSUFFICIENT_BUFFER; }
            list = grown;
        }
        list[count++] = c;
    }
    fclose(file);

    findOwners(list, count);
    for (size_t i = 0; i < count; i++)
        if (list[i].row.pid != 0) list[owned++] = list[i];
    if (bOrder) qsort(list, owned, sizeof *list, compareConnections);

    needed = (uint32_t)(sizeof(uint32_t) + owned * sizeof(TcpRow));
    if (pTcpTable == NULL || *pdwSize < needed) {
        *pdwSize = needed;
        free(list);
        return ERROR_INSUFFICIENT_BUFFER;
    }
    *(uint32_t *)pTcpTable = (uint32_t)owned;
    for (size_t i = 0; i < owned; i++)
        memcpy((char *)pTcpTable + sizeof(uint32_t) + i * sizeof(TcpRow), &list[i].row, sizeof(TcpRow));
    *pdwSize = needed;
    free(list);
    return NO_ERROR;
}
