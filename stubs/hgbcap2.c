/*
 * Stand-in for hgbcap2.dll, the camera library ImgContrast (001) asks for camera names
 * (CAMAPI_CameraName, ImageVSImage.Camera.vb Check_DevName_Pix). Written from that caller, not from
 * the vendor's code. It names the two test cameras of the KHCAPDLL stand-in (stubs/KHCAPDLL.c).
 * build.sh compiles it to libhgbcap2.so beside the exe, where Mono finds it for "hgbcap2.dll".
 */
#include <stdio.h>
#include <string.h>

#define NCAMS 2

/* Writes the name of camera nCamID into sName as a zero-filled GB2312 (here plain ASCII)
   string of nBufferSize bytes; returns 0, or -1 for an unknown camera. */
int CAMAPI_CameraName(int nCamID, char *sName, int nBufferSize)
{
    char name[64];
    if (nCamID < 0 || nCamID >= NCAMS || !sName || nBufferSize <= 0) return -1;
    snprintf(name, sizeof name, "Test Camera %d", nCamID + 1);
    strncpy(sName, name, (size_t)nBufferSize);
    sName[nBufferSize - 1] = 0;
    return 0;
}
