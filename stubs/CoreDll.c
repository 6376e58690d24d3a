/* Stand-in for CoreDll.dll, the OS library of Windows CE: exports GetSystemTime only, which
   fills the caller's SYSTEMTIME from this machine's clock in UTC. Built as libCoreDll.so, where
   Mono looks for Lib "CoreDll.dll". */
#include <stdint.h>
#include <time.h>

typedef struct {
  uint16_t wYear, wMonth, wDayOfWeek, wDay, wHour, wMinute, wSecond, wMilliseconds;
} SYSTEMTIME;

uint32_t GetSystemTime(SYSTEMTIME *lpSystemTime)
{
  struct timespec now;
  struct tm utc;
  clock_gettime(CLOCK_REALTIME, &now);
  gmtime_r(&now.tv_sec, &utc);
  lpSystemTime->wYear = utc.tm_year + 1900;
  lpSystemTime->wMonth = utc.tm_mon + 1;
  lpSystemTime->wDayOfWeek = utc.tm_wday;
  lpSystemTime->wDay = utc.tm_mday;
  lpSystemTime->wHour = utc.tm_hour;
  lpSystemTime->wMinute = utc.tm_min;
  lpSystemTime->wSecond = utc.tm_sec;
  lpSystemTime->wMilliseconds = now.tv_nsec / 1000000;
  return 0;
}
