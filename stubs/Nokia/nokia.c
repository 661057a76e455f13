/* Stand-in for nokia.dll, the Nokia PC connectivity library through which the S40 export wizard
 * (013) reaches a Series 40 phone; it can't run here. Built as libnokia.so beside the wizard. */
#include <string.h>

static char app_name[4096];

/* The folder the export writes into. */
int SetAppName(const char *appname)
{
    if (appname == NULL || strlen(appname) >= sizeof(app_name))
        return 0;
    strcpy(app_name, appname);
    return 1;
}
