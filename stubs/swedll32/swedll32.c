/* Stand-in for swedll32.dll's _swe_revjul_d@24 (the Windows Swiss Ephemeris DLL), which takes the
 * Julian day by reference; Debian's libswe has only swe_revjul, which takes it by value. */
#include <swephexp.h>

int swe_revjul_d(double *tjd, int gregflag, int *jyear, int *jmon, int *jday, double *jut)
{
    swe_revjul(*tjd, gregflag, jyear, jmon, jday, jut);
    return 0;
}
