/* Stand-in for the Windows DLL iphlpapi.dll, which this machine cannot have: SendARP alone, as
 * clsArpScanner declares it, built into libiphlpapi.so. It reads the kernel's ARP table and, when
 * the address is not there, sends one UDP datagram so that the kernel asks for it by ARP. */
#include <arpa/inet.h>
#include <netinet/in.h>
#include <stdint.h>
#include <stdio.h>
#include <string.h>
#include <sys/socket.h>
#include <unistd.h>

#define ERROR_BAD_NET_NAME 67
#define ATF_COM 0x2

/* Looks the address up among the complete entries of /proc/net/arp; 1 when found. */
static int arp_lookup(uint32_t dest, unsigned char mac[6])
{
    FILE *table = fopen("/proc/net/arp", "r");
    char line[256], ip[64], hw[64];
    unsigned int type, flags, b[6];
    struct in_addr addr;
    int found = 0;

    if (!table)
        return 0;
    while (!found && fgets(line, sizeof line, table)) {
        if (sscanf(line, "%63s 0x%x 0x%x %63s", ip, &type, &flags, hw) != 4 || !(flags & ATF_COM))
            continue;
        if (inet_aton(ip, &addr) && addr.s_addr == dest &&
            sscanf(hw, "%x:%x:%x:%x:%x:%x", &b[0], &b[1], &b[2], &b[3], &b[4], &b[5]) == 6) {
            for (int i = 0; i < 6; i++)
                mac[i] = (unsigned char)b[i];
            found = 1;
        }
    }
    fclose(table);
    return found;
}

/* Sends one UDP datagram to the discard port, which makes the kernel resolve the address. */
static void arp_provoke(uint32_t dest)
{
    struct sockaddr_in to = { .sin_family = AF_INET, .sin_port = htons(9) };
    int s = socket(AF_INET, SOCK_DGRAM, 0);

    if (s < 0)
        return;
    to.sin_addr.s_addr = dest;
    sendto(s, "", 0, 0, (struct sockaddr *)&to, sizeof to);
    close(s);
}

int SendARP(uint32_t DestIP, uint32_t SrcIP, unsigned char *pMacAddr, int *PhyAddrLen)
{
    unsigned char mac[6];
    int found = arp_lookup(DestIP, mac);

    (void)SrcIP;
    if (!found) {
        arp_provoke(DestIP);
        for (int tries = 0; !found && tries < 20; tries++) {
            usleep(50000);
            found = arp_lookup(DestIP, mac);
        }
    }
    if (!found)
        return ERROR_BAD_NET_NAME;
    memcpy(pMacAddr, mac, 6);
    *PhyAddrLen = 6;
    return 0;
}
