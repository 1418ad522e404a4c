/* stubs/WinApi: odbc32/odbccp32 for 026_LannoLia's Parameters screen (clrParametros): the data sources and drivers
   that unixODBC's files name (~/.odbc.ini then /etc/odbc.ini; /etc/odbcinst.ini), read as INI files. */
#include "winapi.h"

static int next[64], envs;                                  /* the position of each environment handle's listing */

short SQLAllocEnv(intptr_t *env)
{
    *env = ++envs % 64 ? envs % 64 : ++envs % 64;
    next[*env] = 0;
    return 0;
}

short SQLFreeEnv(intptr_t *env) { return 0; }

/* direction 1 SQL_FETCH_NEXT, 2 SQL_FETCH_FIRST; 100 SQL_NO_DATA after the last one. */
short SQLDataSources(intptr_t env, short direction, char *dsn, short dsn_max, short *dsn_len, char *desc, short desc_max,
                     short *desc_len)
{
    char files[2][PATH_MAX], names[16384], driver[1024];
    int i = 0;
    snprintf(files[0], PATH_MAX, "%s/.odbc.ini", getenv("HOME") ? getenv("HOME") : "");
    strcpy(files[1], "/etc/odbc.ini");
    if (direction == 2) next[env % 64] = 0;
    for (int f = 0; f < 2; f++) {
        wa_profile(NULL, NULL, NULL, names, sizeof names, files[f]);
        for (char *n = names; *n; n += strlen(n) + 1)
            if (strcasecmp(n, "ODBC Data Sources") && strcasecmp(n, "ODBC") && i++ == next[env % 64]) {
                next[env % 64]++;
                wa_profile(n, "Driver", "", driver, sizeof driver, files[f]);
                *dsn_len = wa_put(dsn, dsn_max, n);
                *desc_len = wa_put(desc, desc_max, driver);
                return 0;
            }
    }
    return 100;
}

/* The driver names, each ending in a NUL, then a NUL; *out counts all of them. Returns TRUE. */
short SQLGetInstalledDrivers(char *buf, short max, short *out)
{
    char names[16384];
    int o = 0;
    wa_profile(NULL, NULL, NULL, names, sizeof names, "/etc/odbcinst.ini");
    for (char *n = names; *n; n += strlen(n) + 1)
        if (strcasecmp(n, "ODBC") && o + (int)strlen(n) + 2 <= max) strcpy(buf + o, n), o += strlen(n) + 1;
    if (max > o) buf[o++] = 0;
    *out = wa_chars(buf, o);
    return 1;
}
