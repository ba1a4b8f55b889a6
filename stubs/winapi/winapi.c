/* Stand-in for the few Windows API functions the library declares from user32 and
 * kernel32.dll, which Linux and Mono do not have. The build compiles it into
 * libuser32.so beside the library, where Mono looks for user32; the library's config
 * file maps kernel32.dll to it. */
#include <string.h>
#include <unistd.h>
#include <X11/XKBlib.h>

#define VK_CAPITAL 20

/* GetKeyState for Caps Lock: 1 while its indicator on the program's X display is lit,
 * else 0. Other keys are not asked for and read as 0. */
int GetKeyState(int nVirtKey)
{
    static Display *display;
    unsigned int indicators = 0;

    if (nVirtKey != VK_CAPITAL)
        return 0;
    if (display == NULL && (display = XOpenDisplay(NULL)) == NULL)
        return 0;
    XkbGetIndicatorState(display, XkbUseCoreKbd, &indicators);
    return (indicators & 1) ? 1 : 0;
}

/* Linux has no 8.3 names, so short and long names are the path itself: an existing path
 * is copied into the buffer and its length returned; a missing one gives 0, and a buffer
 * too small gives the size it needs, as the API does. */
static int copy_existing_path(const char *path, char *buffer, int size)
{
    int length;

    if (path == NULL || access(path, F_OK) != 0)
        return 0;
    length = (int)strlen(path);
    if (length + 1 > size)
        return length + 1;
    memcpy(buffer, path, length + 1);
    return length;
}

int GetShortPathName(const char *longPath, char *buffer, int size)
{
    return copy_existing_path(longPath, buffer, size);
}

int GetLongPathName(const char *shortPath, char *buffer, int size)
{
    return copy_existing_path(shortPath, buffer, size);
}
