/*
 * Stand-in for the licence check library "KeyCheck.dll" (native, for Mono on Linux).
 * It is not the real licence check: checkLicense always refuses (returns "0"),
 * so the program runs as the Lite edition.
 *
 * The program declares:
 *   Declare Unicode Function setProductName Lib "KeyCheck.dll" (ByVal s As String) As Boolean
 *   Declare Unicode Function checkLicense Lib "KeyCheck.dll" (ByVal s As String) As String
 * Strings arrive as UTF-16 (2-byte chars; wchar_t on Linux is 4 bytes, so uint16_t is used).
 * Boolean is a 4-byte BOOL. The returned string is freed by Mono with g_free == free(),
 * so it is allocated with malloc.
 *
 * Build: gcc -shared -fPIC -o libKeyCheck.so keycheck.c
 * Map it for Mono in ONE.exe.config:
 *   <dllmap dll="KeyCheck.dll" target="libKeyCheck.so"/>
 */
#include <stdint.h>
#include <stdlib.h>

int32_t setProductName(const uint16_t *s)
{
    (void)s;
    return 1;
}

uint16_t *checkLicense(const uint16_t *s)
{
    uint16_t *r;
    (void)s;
    r = malloc(2 * sizeof(uint16_t));
    if (r == NULL)
        return NULL;
    r[0] = (uint16_t)'0';
    r[1] = 0;
    return r;
}
