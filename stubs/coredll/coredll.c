/* Stand-in for the device's coredll.dll keyboard call keybd_event. It plays the device's keyboard:
   each key event it gets is written to standard error. Built as libcoredll.so beside
   StartRemoteControl.exe, where Mono finds it for "coredll.dll". */
#include <stdio.h>

#define KEYEVENTF_KEYUP 2

void keybd_event(unsigned char bVk, unsigned char bScan, unsigned int dwFlags, unsigned int dwExtraInfo)
{
    fprintf(stderr, "keybd_event: key %u %s\n", bVk, (dwFlags & KEYEVENTF_KEYUP) ? "up" : "down");
}
