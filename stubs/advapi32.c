/* Stand-in for Windows' advapi32.dll, built as libadvapi32.so for Mono: only GetUserNameA, which
   Form1.GetUserName calls. It gives the login name of the effective user. */
#include <pwd.h>
#include <string.h>
#include <unistd.h>

int GetUserNameA(char *buffer, int *size)
{
    struct passwd *user = getpwuid(geteuid());
    int needed;

    if (user == NULL)
        return 0;
    needed = (int)strlen(user->pw_name) + 1;
    if (needed > *size) {
        *size = needed;
        return 0;
    }
    memcpy(buffer, user->pw_name, needed);
    *size = needed;
    return 1;
}
