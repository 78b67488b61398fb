/* Stands in for ImageAcquisitionDLL.dll, the frame grabber's acquisition library (025, 016): a
 * plain stand-in of the device that keeps each instance's state. Create gives a handle (1, 2, ...),
 * Initialize takes a binning of 1, 2 or 4 (0, else -1), Start needs an initialized instance
 * (0; -1 when the detector was not initialized, -2 for a handle that is not there), Stop ends the
 * acquisition (0), Destroy frees the handle. GetFrameGrabberType answers 2 (Atmel FGT, the frame
 * grabber 025's code is written for). Built by build.sh to build/native/libImageAcquisitionDLL.so. */
#include <stdint.h>

#define MAX_INSTANCES 64

static struct { int used, binning, started; } instances[MAX_INSTANCES];

static int slot(int32_t objptr)
{
    return objptr >= 1 && objptr <= MAX_INSTANCES && instances[objptr - 1].used ? objptr - 1 : -1;
}

int32_t CreateImageAcquisitionDLL(void)
{
    int i;
    for (i = 0; i < MAX_INSTANCES; i++)
        if (!instances[i].used) {
            instances[i].used = 1;
            instances[i].binning = 0;
            instances[i].started = 0;
            return i + 1;
        }
    return 0;
}

void DestroyImageAcquisitionDLL(int32_t objptr)
{
    int i = slot(objptr);
    if (i >= 0) instances[i].used = 0;
}

int16_t InitializeImageAcquisitionDLL(int32_t objptr, int32_t binning)
{
    int i = slot(objptr);
    if (i < 0 || (binning != 1 && binning != 2 && binning != 4)) return -1;
    instances[i].binning = binning;
    instances[i].started = 0;
    return 0;
}

int16_t StartImageAcquisitionDLL(int32_t objptr)
{
    int i = slot(objptr);
    if (i < 0) return -2;
    if (!instances[i].binning) return -1;
    instances[i].started = 1;
    return 0;
}

int16_t StopImageAcquisitionDLL(int32_t objptr)
{
    int i = slot(objptr);
    if (i < 0) return -1;
    instances[i].started = 0;
    return 0;
}

int16_t GetFrameGrabberTypeImageAcquisitionDLL(void)
{
    return 2;
}
