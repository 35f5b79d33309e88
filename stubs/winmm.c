/* Stand-in for the Windows winmm.dll: waveOutGetNumDevs only, the number of sound playback
   devices this machine has (/dev/snd/pcmC*D*p). Built into libwinmm.so by stubs/Makefile. */
#include <glob.h>
#include <stddef.h>
#include <stdint.h>

uint32_t waveOutGetNumDevs(void)
{
    glob_t found;
    uint32_t count = 0;

    if (glob("/dev/snd/pcmC*D*p", 0, NULL, &found) == 0)
        count = (uint32_t)found.gl_pathc;
    globfree(&found);
    return count;
}
