/* Stand-in for the Windows kernel32 calls that TalreTor's Win32Comm and TalroRix.Sys's Beeper P/Invoke (Linux, termios). */
/*
 * Settings: TALRETOR_COMn names the device path that CreateFile("\\.\COMn") opens, and
 * CreateFile("COMn") too where n is one digit, as on Windows;
 * TALROR_BEEP_LOG names a file to which Beep appends "frequency duration" lines.
 * Handles are the file descriptors; BOOL is a 4-byte int as the marshaller expects.
 */
#include <errno.h>
#include <fcntl.h>
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <termios.h>
#include <time.h>
#include <unistd.h>

#define MAXDWORD 0xFFFFFFFFu
#define ERROR_FILE_NOT_FOUND 2
#define ERROR_TOO_MANY_OPEN_FILES 4
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_GEN_FAILURE 31
#define ERROR_INVALID_PARAMETER 87
#define MAX_HANDLES 1024

/* Win32 DCB: 28 bytes, the bit fields packed into flags. */
typedef struct {
	uint32_t DCBlength, BaudRate, flags;
	uint16_t wReserved, XonLim, XoffLim;
	uint8_t ByteSize, Parity, StopBits;
	char XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
	uint16_t wReserved1;
} DCB;

typedef struct {
	uint32_t ReadIntervalTimeout, ReadTotalTimeoutMultiplier, ReadTotalTimeoutConstant;
	uint32_t WriteTotalTimeoutMultiplier, WriteTotalTimeoutConstant;
} COMMTIMEOUTS;

static struct { int open; DCB dcb; COMMTIMEOUTS to; } ports[MAX_HANDLES];
static __thread unsigned int last_error;

static int fail(unsigned int err) { last_error = err; return 0; }

static int valid(int h) { return h >= 0 && h < MAX_HANDLES && ports[h].open; }

static long long now_ms(void)
{
	struct timespec ts;
	clock_gettime(CLOCK_MONOTONIC, &ts);
	return ts.tv_sec * 1000LL + ts.tv_nsec / 1000000;
}

int CreateFile(const char *name, unsigned int access, int share, int security,
	int disposition, int flags, int template_file)
{
	char key[64];
	const char *path, *p = name;
	int fd;
	struct termios t;

	if (p && strncmp(p, "\\\\.\\", 4) == 0) p += 4;
	else if (p && strlen(p) > 4) p = "";	/* a plain name is a port only for COM1-COM9 */
	if (!p || strncasecmp(p, "COM", 3) != 0 || !p[3] || strspn(p + 3, "0123456789") != strlen(p + 3)) {
		last_error = ERROR_FILE_NOT_FOUND;
		return -1;
	}
	snprintf(key, sizeof key, "TALRETOR_COM%s", p + 3);
	path = getenv(key);
	if (!path || !*path) { last_error = ERROR_FILE_NOT_FOUND; return -1; }
	fd = open(path, O_RDWR | O_NOCTTY);
	if (fd < 0) {
		last_error = (errno == EACCES || errno == EBUSY) ? ERROR_ACCESS_DENIED : ERROR_FILE_NOT_FOUND;
		return -1;
	}
	if (fd >= MAX_HANDLES) { close(fd); last_error = ERROR_TOO_MANY_OPEN_FILES; return -1; }
	if (tcgetattr(fd, &t) == 0) {
		/* A COM port passes bytes untouched, and nothing is received while it is closed. */
		cfmakeraw(&t);
		tcsetattr(fd, TCSANOW, &t);
		tcflush(fd, TCIOFLUSH);
	}
	memset(&ports[fd], 0, sizeof ports[fd]);
	ports[fd].dcb.DCBlength = sizeof(DCB);
	ports[fd].dcb.BaudRate = 9600;
	ports[fd].dcb.flags = 0x1011;	/* binary, DTR and RTS on */
	ports[fd].dcb.ByteSize = 8;
	ports[fd].dcb.XonLim = 2048;
	ports[fd].dcb.XoffLim = 512;
	ports[fd].dcb.XonChar = 0x11;
	ports[fd].dcb.XoffChar = 0x13;
	ports[fd].open = 1;
	return fd;
}

int GetCommState(int h, DCB *dcb)
{
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	*dcb = ports[h].dcb;
	return 1;
}

static speed_t baud_speed(uint32_t baud)
{
	switch (baud) {
	case 110: return B110; case 300: return B300; case 600: return B600;
	case 1200: return B1200; case 2400: return B2400; case 4800: return B4800;
	case 9600: return B9600; case 19200: return B19200; case 38400: return B38400;
	case 57600: return B57600; case 115200: return B115200; case 230400: return B230400;
	default: return 0;
	}
}

int SetCommState(int h, DCB *dcb)
{
	struct termios t;
	speed_t sp;
	static const tcflag_t sizes[] = { CS5, CS6, CS7, CS8 };

	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	sp = baud_speed(dcb->BaudRate);
	/* Data bits 5-8; 1.5 stop bits only with 5 data bits, 2 stop bits not with 5. */
	if (!sp || dcb->ByteSize < 5 || dcb->ByteSize > 8 || dcb->Parity > 4 || dcb->StopBits > 2
		|| (dcb->StopBits == 1 && dcb->ByteSize != 5) || (dcb->StopBits == 2 && dcb->ByteSize == 5))
		return fail(ERROR_INVALID_PARAMETER);
	if (tcgetattr(h, &t) == 0) {
		cfmakeraw(&t);
		cfsetispeed(&t, sp);
		cfsetospeed(&t, sp);
		t.c_cflag &= ~(CSIZE | PARENB | PARODD | CMSPAR | CSTOPB | CRTSCTS);
		t.c_iflag &= ~(IXON | IXOFF);
		t.c_cflag |= sizes[dcb->ByteSize - 5] | CLOCAL | CREAD;
		if (dcb->Parity) t.c_cflag |= PARENB;
		if (dcb->Parity == 1 || dcb->Parity == 3) t.c_cflag |= PARODD;
		if (dcb->Parity >= 3) t.c_cflag |= CMSPAR;
		if (dcb->StopBits) t.c_cflag |= CSTOPB;
		if (dcb->flags & 0x4) t.c_cflag |= CRTSCTS;	/* fOutxCtsFlow */
		if (dcb->flags & 0x100) t.c_iflag |= IXON;	/* fOutX */
		if (dcb->flags & 0x200) t.c_iflag |= IXOFF;	/* fInX */
		t.c_cc[VSTART] = dcb->XonChar;
		t.c_cc[VSTOP] = dcb->XoffChar;
		/* The values were checked above; a pty keeps no parity, which glibc reports as EINVAL. */
		tcsetattr(h, TCSANOW, &t);
	}
	ports[h].dcb = *dcb;
	ports[h].dcb.DCBlength = sizeof(DCB);
	return 1;
}

int GetCommTimeouts(int h, COMMTIMEOUTS *to)
{
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	*to = ports[h].to;
	return 1;
}

int SetCommTimeouts(int h, COMMTIMEOUTS *to)
{
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	ports[h].to = *to;
	return 1;
}

/* Waits up to wait ms (-1: no limit) for fd to be ready; 1 ready, 0 timed out, -1 hung up or failed. */
static int wait_fd(int fd, short events, long long wait)
{
	struct pollfd p = { fd, events, 0 };
	int r;

	do r = poll(&p, 1, wait < 0 ? -1 : (int)wait); while (r < 0 && errno == EINTR);
	if (r < 0) return -1;
	if (r == 0) return 0;
	return (p.revents & events) ? 1 : -1;
}

int ReadFile(int h, unsigned char *buf, int n, int *nread, void *overlapped)
{
	COMMTIMEOUTS to;
	long long deadline = -1, wait, total;
	int got = 0, first_only = 0, r;
	ssize_t k;

	if (nread) *nread = 0;
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	to = ports[h].to;
	total = (long long)to.ReadTotalTimeoutMultiplier * n + to.ReadTotalTimeoutConstant;
	if (to.ReadIntervalTimeout == MAXDWORD && total == 0) {
		deadline = now_ms();	/* return at once with what has arrived */
		first_only = 1;
	} else if (to.ReadIntervalTimeout == MAXDWORD && to.ReadTotalTimeoutMultiplier == MAXDWORD
		&& to.ReadTotalTimeoutConstant != MAXDWORD) {
		deadline = now_ms() + to.ReadTotalTimeoutConstant;	/* return on the first bytes */
		first_only = 1;
	} else if (total > 0) deadline = now_ms() + total;
	while (got < n) {
		wait = deadline < 0 ? -1 : deadline - now_ms();
		if (wait < 0 && deadline >= 0) wait = 0;
		if (got > 0 && first_only) break;
		if (got > 0 && to.ReadIntervalTimeout > 0 && to.ReadIntervalTimeout != MAXDWORD
			&& (wait < 0 || wait > to.ReadIntervalTimeout))
			wait = to.ReadIntervalTimeout;
		r = wait_fd(h, POLLIN, wait);
		if (r == 0) break;
		if (r < 0) { if (nread) *nread = got; return fail(ERROR_GEN_FAILURE); }
		k = read(h, buf + got, n - got);
		if (k < 0 && (errno == EINTR || errno == EAGAIN)) continue;
		if (k <= 0) { if (nread) *nread = got; return fail(ERROR_GEN_FAILURE); }
		got += k;
		if (nread) *nread = got;
	}
	return 1;
}

int WriteFile(int h, const unsigned char *buf, int n, int *nwritten, void *overlapped)
{
	COMMTIMEOUTS to;
	long long deadline = -1, total, wait;
	int done = 0, r;
	ssize_t k;

	if (nwritten) *nwritten = 0;
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	to = ports[h].to;
	total = (long long)to.WriteTotalTimeoutMultiplier * n + to.WriteTotalTimeoutConstant;
	if (total > 0) deadline = now_ms() + total;
	while (done < n) {
		wait = deadline < 0 ? -1 : deadline - now_ms();
		if (deadline >= 0 && wait < 0) wait = 0;
		r = wait_fd(h, POLLOUT, wait);
		if (r == 0) break;	/* a write timeout still succeeds, with fewer bytes written */
		if (r < 0) return fail(ERROR_GEN_FAILURE);
		k = write(h, buf + done, n - done);
		if (k < 0 && (errno == EINTR || errno == EAGAIN)) continue;
		if (k < 0) return fail(ERROR_GEN_FAILURE);
		done += k;
		if (nwritten) *nwritten = done;
	}
	return 1;
}

int CloseHandle(int h)
{
	if (!valid(h)) return fail(ERROR_INVALID_HANDLE);
	ports[h].open = 0;
	close(h);
	return 1;
}

unsigned int GetLastError(void)
{
	return last_error;
}

int Beep(int frequency, int duration)
{
	const char *log = getenv("TALROR_BEEP_LOG");
	struct timespec ts = { duration / 1000, (duration % 1000) * 1000000L };
	FILE *f;

	if (log && *log && (f = fopen(log, "a")) != NULL) {
		fprintf(f, "%d %d\n", frequency, duration);
		fclose(f);
	}
	while (duration > 0 && nanosleep(&ts, &ts) != 0 && errno == EINTR)
		;
	return 1;
}
