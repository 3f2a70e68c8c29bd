/* Stand-in for Windows' keybd_event (user32.dll), built as libuser32.so beside laptopTracker.exe,
 * where Mono finds it for Declare ... Lib "user32". It presses no key: it writes the key code and
 * flags it was sent as one line to standard output, and appends that line to the file named by
 * WIN32_STAND_IN_LOG when that is set. */
#include "stand_in_log.h"

void keybd_event(unsigned char vk, unsigned char scan, int flags, int extra_info)
{
    char line[64];

    snprintf(line, sizeof line, "keybd_event key=0x%02X flags=0x%X\n", vk, flags);
    write_stand_in_line(line);
}
