/* Stand-in for SHGetSpecialFolderPathA of the Windows shell32.dll (Preferences.vb). It answers
 * the one folder the program asks for, CSIDL_LOCAL_APPDATA, with this system's per-user data
 * folder ($XDG_DATA_HOME, else ~/.local/share). Built as libshell32.so beside the program. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>

#define CSIDL_LOCAL_APPDATA 28
#define MAX_PATH 260

int SHGetSpecialFolderPathA(int hwnd, char *path, int csidl, int create)
{
    const char *data = getenv("XDG_DATA_HOME");
    const char *home = getenv("HOME");
    char folder[MAX_PATH];

    (void)hwnd;
    if (csidl != CSIDL_LOCAL_APPDATA) return 0;
    if (data && *data)
        snprintf(folder, sizeof folder, "%s", data);
    else if (home && *home)
        snprintf(folder, sizeof folder, "%s/.local/share", home);
    else
        return 0;
    if (create) mkdir(folder, 0700);
    strcpy(path, folder);
    return 1;
}
