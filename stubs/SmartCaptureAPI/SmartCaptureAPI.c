/* Stand-in for SmartCaptureAPI.dll, the SmartCapture device's driver library: no device is
 * attached here. WriteDevice prints each command word it receives, in hex, on standard output and
 * answers as a device that opened, communicated and closed (7). The environment variable
 * SMARTCAPTURE_ANSWER makes it answer another value, such as -1 (timed out) or 0 (can't open). */
#include <stdio.h>
#include <stdlib.h>

int WriteDevice(int iVal, int iNum)
{
    const char *answer = getenv("SMARTCAPTURE_ANSWER");
    printf("WriteDevice %08X (%d bytes)\n", (unsigned int)iVal, iNum);
    fflush(stdout);
    return answer != NULL && *answer != '\0' ? atoi(answer) : 7;
}
