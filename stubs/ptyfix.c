/* Stand-in for a serial port's modem lines, for the stand-in controller's pseudo-terminal only:
 * a preload library for mono (LD_PRELOAD, see stubs/start.sh). Mono's SerialPort sets DTR and
 * RTS when it opens a port, and a pseudo-terminal has no modem lines, so the kernel answers
 * those ioctls with ENOTTY and Open fails. Here they succeed, with no line set. A real port
 * needs none of it. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
	static int (*real_ioctl)(int, unsigned long, void *);
	va_list args;
	void *arg;
	int result;

	va_start(args, request);
	arg = va_arg(args, void *);
	va_end(args);
	if (!real_ioctl)
		real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
	result = real_ioctl(fd, request, arg);
	if (result == -1 && errno == ENOTTY &&
	    (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
		if (request == TIOCMGET)
			*(int *)arg = 0;
		return 0;
	}
	return result;
}
