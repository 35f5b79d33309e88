/* Stand-in for the Windows kernel32.dll: only the functions that the program declares and calls,
   answering as a Windows XP machine (5.1 build 2600, Service Pack 2) with this machine's
   processors, memory and up time. Built into libkernel32.so by stubs/Makefile. */
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <stdio.h>
#include <time.h>
#include <unistd.h>
#include <sys/sysinfo.h>
#include <sys/resource.h>

/* Utilities.OSVersionInfo and Machine.OSVERSIONINFO; Machine.OSVERSIONINFOEX adds three Integers. */
typedef struct {
    int32_t dwOSVersionInfoSize, dwMajorVersion, dwMinorVersion, dwBuildNumber, dwPlatformId;
    char szCSDVersion[128];
    int32_t wServicePackMajor, wServicePackMinor, wReserved;
} OSVERSIONINFOEX;

int32_t GetVersionExA(OSVERSIONINFOEX *info)
{
    info->dwMajorVersion = 5;
    info->dwMinorVersion = 1;
    info->dwBuildNumber = 2600;
    info->dwPlatformId = 2;
    strncpy(info->szCSDVersion, "Service Pack 2", sizeof info->szCSDVersion);
    if (info->dwOSVersionInfoSize >= (int32_t)sizeof(OSVERSIONINFOEX)) {
        info->wServicePackMajor = 2;
        info->wServicePackMinor = 0;
    }
    return 1;
}

int32_t GetSystemDirectoryA(char *buffer, int32_t size)
{
    static const char dir[] = "C:\\WINDOWS\\system32";
    if (size < (int32_t)sizeof dir)
        return sizeof dir;
    memcpy(buffer, dir, sizeof dir);
    return sizeof dir - 1;
}

/* Utilities.System_Info: nine Integers. */
typedef struct {
    int32_t dwOemID, dwPageSize, lpMinimumApplicationAddress, lpMaximumApplicationAddress,
        dwActiveProcessorMask, dwNumberOfProcessors, dwProcessorType, dwAllocationGranularity, dwReserved;
} SYSTEM_INFO;

void GetSystemInfo(SYSTEM_INFO *info)
{
    long cpus = sysconf(_SC_NPROCESSORS_ONLN);
    memset(info, 0, sizeof *info);
    info->dwPageSize = (int32_t)sysconf(_SC_PAGESIZE);
    info->lpMinimumApplicationAddress = 0x10000;
    info->lpMaximumApplicationAddress = 0x7FFEFFFF;
    info->dwActiveProcessorMask = cpus >= 31 ? 0x7FFFFFFF : (int32_t)((1L << cpus) - 1);
    info->dwNumberOfProcessors = (int32_t)cpus;
    info->dwProcessorType = 586;
    info->dwAllocationGranularity = 0x10000;
}

/* Utilities.MemoryStatusEx: two Integers, then seven Longs. */
typedef struct {
    uint32_t dwLength, dwMemoryLoad;
    uint64_t ullTotalPhys, ullAvailPhys, ullTotalPageFile, ullAvailPageFile,
        ullTotalVirtual, ullAvailVirtual, ullAvailExtendedVirtual;
} MEMORYSTATUSEX;

void GlobalMemoryStatusEx(MEMORYSTATUSEX *status)
{
    struct sysinfo si;
    struct rlimit limit;
    unsigned long pages = 0;
    uint64_t unit, addressSpace = 1ULL << 47;
    FILE *statm = fopen("/proc/self/statm", "r");

    if (statm) {
        if (fscanf(statm, "%lu", &pages) != 1)
            pages = 0;
        fclose(statm);
    }
    if (getrlimit(RLIMIT_AS, &limit) == 0 && limit.rlim_cur != RLIM_INFINITY && limit.rlim_cur < addressSpace)
        addressSpace = limit.rlim_cur;
    sysinfo(&si);
    unit = si.mem_unit;
    status->ullTotalPhys = si.totalram * unit;
    status->ullAvailPhys = si.freeram * unit;
    status->dwMemoryLoad = si.totalram ? (uint32_t)(100 - si.freeram * 100 / si.totalram) : 0;
    status->ullTotalPageFile = (si.totalram + si.totalswap) * unit;
    status->ullAvailPageFile = (si.freeram + si.freeswap) * unit;
    status->ullTotalVirtual = addressSpace;
    status->ullAvailVirtual = addressSpace - (uint64_t)pages * (uint64_t)sysconf(_SC_PAGESIZE);
    status->ullAvailExtendedVirtual = 0;
}

/* Where the environment variable GETTICKCOUNT_ADD_SECONDS is set, that many seconds are added to
   the up time, so that a test can stand for a machine that has run for weeks. */
uint32_t GetTickCount(void)
{
    struct timespec now;
    const char *add = getenv("GETTICKCOUNT_ADD_SECONDS");

    clock_gettime(CLOCK_BOOTTIME, &now);
    if (add)
        now.tv_sec += atoll(add);
    return (uint32_t)(now.tv_sec * 1000ULL + now.tv_nsec / 1000000);
}
