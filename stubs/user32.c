/*
 * Stand-in for the Windows API that CodeComments declares (Windows is the host and is not to be
 * had here). Mono loads it for "user32.dll"/"user32" as libuser32.so and for "Kernel32.dll" as
 * libKernel32.so, a link to the same library, so both share one state. Only the called members:
 * it keeps which window and id hold which hotkey, refuses a key already held, tells the last error,
 * and keeps which window was brought up last. It grabs no key and moves no window.
 */
#include <stdint.h>

#define MAX_HOTKEYS 64
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_INVALID_WINDOW_HANDLE 1400
#define ERROR_HOTKEY_ALREADY_REGISTERED 1409
#define ERROR_HOTKEY_NOT_REGISTERED 1419

static struct { intptr_t window; int id, modifiers, key; } hotkeys[MAX_HOTKEYS];
static int hotkeyCount;
static __thread int lastError;
static intptr_t topWindow;

int RegisterHotKey(intptr_t window, int id, int modifiers, int key)
{
    for (int i = 0; i < hotkeyCount; i++) {
        if (hotkeys[i].key == key && hotkeys[i].modifiers == modifiers) {
            lastError = ERROR_HOTKEY_ALREADY_REGISTERED;
            return 0;
        }
    }
    if (hotkeyCount == MAX_HOTKEYS) {
        lastError = ERROR_NOT_ENOUGH_MEMORY;
        return 0;
    }
    hotkeys[hotkeyCount].window = window;
    hotkeys[hotkeyCount].id = id;
    hotkeys[hotkeyCount].modifiers = modifiers;
    hotkeys[hotkeyCount].key = key;
    hotkeyCount++;
    return 1;
}

int UnregisterHotKey(intptr_t window, int id)
{
    for (int i = 0; i < hotkeyCount; i++) {
        if (hotkeys[i].window == window && hotkeys[i].id == id) {
            hotkeys[i] = hotkeys[--hotkeyCount];
            return 1;
        }
    }
    lastError = ERROR_HOTKEY_NOT_REGISTERED;
    return 0;
}

int GetLastError(void)
{
    return lastError;
}

intptr_t GetForegroundWindow(void)
{
    return topWindow;
}

int BringWindowToTop(intptr_t window)
{
    if (window == 0) {
        lastError = ERROR_INVALID_WINDOW_HANDLE;
        return 0;
    }
    topWindow = window;
    return 1;
}
