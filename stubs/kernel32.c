/* Stand-in for the Windows DLL kernel32: FormatMessageA alone, as clsArpScanner declares it, built
 * into libkernel32.so. Windows' message table can't be had, so the text is a line of its own that
 * names the error number, ending in CR LF as system messages do. */
#include <stdio.h>

#define FORMAT_MESSAGE_FROM_SYSTEM 0x1000

int FormatMessageA(unsigned int dwFlags, int *lpSource, unsigned int dwMessageId, short dwLanguageId,
                   char *lpBuffer, int nSize, int *Arguments)
{
    int n;

    (void)lpSource;
    (void)dwLanguageId;
    (void)Arguments;
    if (!(dwFlags & FORMAT_MESSAGE_FROM_SYSTEM) || !lpBuffer || nSize <= 0)
        return 0;
    n = snprintf(lpBuffer, (size_t)nSize, "System error %u.\r\n", dwMessageId);
    return n < nSize ? n : nSize - 1;
}
