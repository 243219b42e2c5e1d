/* Test helper: Mono's SerialPort sets DTR/RTS when it opens a port, which a pseudo-terminal
   refuses (ENOTTY). Preloaded into the test host, this answers those modem-line ioctls on a
   pseudo-terminal from a per-process copy of the line state, so a pty can stand for a serial line. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
int ioctl(int fd, unsigned long req, ...) {
  static int (*real)(int, unsigned long, ...);
  static int lines;
  va_list ap; va_start(ap, req); void *arg = va_arg(ap, void *); va_end(ap);
  if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
  int r = real(fd, req, arg);
  if (r == -1 && errno == ENOTTY) {
    if (req == TIOCMGET) { *(int *)arg = lines; return 0; }
    if (req == TIOCMSET) { lines = *(int *)arg; return 0; }
    if (req == TIOCMBIS) { lines |= *(int *)arg; return 0; }
    if (req == TIOCMBIC) { lines &= ~*(int *)arg; return 0; }
  }
  return r;
}
