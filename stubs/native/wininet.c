/* Stand-in for Windows' wininet.dll: the connection state is that of this
   machine's network interfaces (one up, not loopback, with an address). */
#include "win32.h"
#include <ifaddrs.h>
#include <net/if.h>

#define INTERNET_CONNECTION_LAN 0x02
#define INTERNET_CONNECTION_CONFIGURED 0x40

EXPORT int InternetGetConnectedStateEx(int *flags, char *name, int namelen, int reserved)
{
    (void)reserved;
    struct ifaddrs *all, *i;
    const char *found = NULL;
    if (getifaddrs(&all) == 0) {
        for (i = all; i && !found; i = i->ifa_next)
            if (i->ifa_addr && (i->ifa_flags & IFF_UP) && !(i->ifa_flags & IFF_LOOPBACK) &&
                (i->ifa_addr->sa_family == AF_INET || i->ifa_addr->sa_family == AF_INET6))
                found = i->ifa_name;
    }
    if (flags) *flags = found ? INTERNET_CONNECTION_LAN | INTERNET_CONNECTION_CONFIGURED : 0;
    if (name && namelen > 0) {
        size_t k = cut(name, found ? "LAN" : "", found ? 3 : 0, (size_t)namelen - 1);
        name[k] = 0;
        vb_clean_after(name, k, (size_t)namelen);
    }
    if (found) freeifaddrs(all); else if (all) freeifaddrs(all);
    return found ? 1 : 0;
}
EXPORT int InternetGetConnectedStateExA(int *flags, char *name, int namelen, int reserved)
{
    return InternetGetConnectedStateEx(flags, name, namelen, reserved);
}
