/* Stands in for WNetGetUniversalName of the Windows mpr.dll (020's UniversalPath): there are no
 * mapped network drives here, so every path is local (ERROR_NOT_CONNECTED, and the caller keeps
 * the path as it is). Built by build.sh to build/native/libmpr.so. */
#include <stdint.h>

#define ERROR_NOT_CONNECTED 2250

int32_t WNetGetUniversalName(const void *lpLocalPath, int32_t dwInfoLevel, void *lpBuffer, int32_t *lpBufferSize)
{
    return ERROR_NOT_CONNECTED;
}

int32_t WNetGetUniversalNameA(const void *lpLocalPath, int32_t dwInfoLevel, void *lpBuffer, int32_t *lpBufferSize)
{
    return ERROR_NOT_CONNECTED;
}

int32_t WNetGetUniversalNameW(const void *lpLocalPath, int32_t dwInfoLevel, void *lpBuffer, int32_t *lpBufferSize)
{
    return ERROR_NOT_CONNECTED;
}
