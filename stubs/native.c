/*
 * Stand-in for the Windows DLLs that the program declares (winmm.dll, kernel32, user32), built by
 * the build into libcompassnative.so and mapped to those names by <dllmap> in ActiveCompass.exe.config.
 * winmm: the millisecond clock. kernel32: Sleep and the serial-port calls of clsRS232C, over POSIX
 * termios (the port name is a device path). user32: mouse button events, sent to the X server by XTest.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <termios.h>
#include <time.h>
#include <unistd.h>
#include <X11/Xlib.h>
#include <X11/extensions/XTest.h>

/* ---- winmm ---- */
long long timeGetTime(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}
long long timeBeginPeriod(long long period) { (void)period; return 0; }
long long timeEndPeriod(long long period) { (void)period; return 0; }

/* ---- kernel32 ---- */
void Sleep(long long ms) { usleep((useconds_t)ms * 1000); }

/* A handle is the file descriptor plus HANDLE_BASE, so that a handle never opened (0) is not a descriptor. */
#define HANDLE_BASE 0x10000
#define INVALID_HANDLE ((intptr_t)-1)

typedef struct {   /* Win32 DCB, as clsRS232C lays it out */
    int DCBlength, BaudRate, fBitFields;
    short wReserved, XonLim, XoffLim;
    unsigned char ByteSize, Parity, StopBits, XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
    short wReserved1;
} DCB;

typedef struct { int ReadIntervalTimeout, ReadTotalTimeoutMultiplier, ReadTotalTimeoutConstant,
                 WriteTotalTimeoutMultiplier, WriteTotalTimeoutConstant; } COMMTIMEOUTS;

static int fd_of(intptr_t h) { return h >= HANDLE_BASE ? (int)(h - HANDLE_BASE) : -1; }

intptr_t CreateFile(const char *name, int access, int share, void *sa, int disposition, int flags, void *templ)
{
    (void)access; (void)share; (void)sa; (void)disposition; (void)flags; (void)templ;
    int fd = open(name, O_RDWR | O_NOCTTY | O_NONBLOCK);
    return fd < 0 ? INVALID_HANDLE : (intptr_t)fd + HANDLE_BASE;
}

static const struct { int baud; speed_t speed; } speeds[] = {
    {300, B300}, {1200, B1200}, {2400, B2400}, {4800, B4800}, {9600, B9600}, {19200, B19200},
    {38400, B38400}, {57600, B57600}, {115200, B115200}, {230400, B230400}};

int GetCommState(intptr_t h, DCB *dcb)
{
    struct termios t;
    if (tcgetattr(fd_of(h), &t) != 0) return 0;
    dcb->DCBlength = sizeof(DCB);
    dcb->BaudRate = 9600;
    for (unsigned i = 0; i < sizeof speeds / sizeof speeds[0]; i++)
        if (cfgetospeed(&t) == speeds[i].speed) dcb->BaudRate = speeds[i].baud;
    switch (t.c_cflag & CSIZE) { case CS5: dcb->ByteSize = 5; break; case CS6: dcb->ByteSize = 6; break;
                                 case CS7: dcb->ByteSize = 7; break; default: dcb->ByteSize = 8; }
    dcb->Parity = (t.c_cflag & PARENB) ? ((t.c_cflag & PARODD) ? 1 : 2) : 0;
    dcb->StopBits = (t.c_cflag & CSTOPB) ? 2 : 0;
    return 1;
}

int SetCommState(intptr_t h, DCB *dcb)
{
    struct termios t;
    int fd = fd_of(h);
    if (tcgetattr(fd, &t) != 0) return 0;
    cfmakeraw(&t);
    for (unsigned i = 0; i < sizeof speeds / sizeof speeds[0]; i++)
        if (dcb->BaudRate == speeds[i].baud) { cfsetispeed(&t, speeds[i].speed); cfsetospeed(&t, speeds[i].speed); }
    t.c_cflag &= ~(CSIZE | PARENB | PARODD | CSTOPB);
    t.c_cflag |= CLOCAL | CREAD;
    t.c_cflag |= dcb->ByteSize == 5 ? CS5 : dcb->ByteSize == 6 ? CS6 : dcb->ByteSize == 7 ? CS7 : CS8;
    if (dcb->Parity == 1) t.c_cflag |= PARENB | PARODD;
    if (dcb->Parity == 2) t.c_cflag |= PARENB;
    if (dcb->StopBits == 2) t.c_cflag |= CSTOPB;
    return tcsetattr(fd, TCSANOW, &t) == 0;
}

/* ReadFile always returns at once with what has arrived: the timeouts clsRS232C sets ask for that. */
static COMMTIMEOUTS timeouts;
int GetCommTimeouts(intptr_t h, COMMTIMEOUTS *t) { if (fd_of(h) < 0) return 0; *t = timeouts; return 1; }
int SetCommTimeouts(intptr_t h, COMMTIMEOUTS *t) { if (fd_of(h) < 0) return 0; timeouts = *t; return 1; }

int WriteFile(intptr_t h, const unsigned char *buf, int n, int *written, void *ov)
{
    (void)ov;
    int fd = fd_of(h), done = 0;
    while (done < n) {
        ssize_t r = write(fd, buf + done, n - done);
        if (r < 0 && errno == EAGAIN) { usleep(1000); continue; }
        if (r < 0) { *written = done; return 0; }
        done += (int)r;
    }
    *written = done;
    return 1;
}

int ReadFile(intptr_t h, unsigned char *buf, int n, int *nread, void *ov)
{
    (void)ov;
    ssize_t r = read(fd_of(h), buf, n);
    if (r < 0 && errno == EAGAIN) r = 0;
    if (r < 0) { *nread = 0; return 0; }
    *nread = (int)r;
    return 1;
}

int CloseHandle(intptr_t h)
{
    int fd = fd_of(h);
    return fd >= 0 && close(fd) == 0;
}

/* ---- user32 ---- */
#define MOUSEEVENTF_LEFTDOWN 0x02
#define MOUSEEVENTF_LEFTUP 0x04
#define MOUSEEVENTF_RIGHTDOWN 0x08
#define MOUSEEVENTF_RIGHTUP 0x10
#define MOUSEEVENTF_MIDDLEDOWN 0x20
#define MOUSEEVENTF_MIDDLEUP 0x40

void mouse_event(int flags, int dx, int dy, int data, intptr_t extra)
{
    static Display *dpy;
    (void)dx; (void)dy; (void)data; (void)extra;
    if (!dpy && !(dpy = XOpenDisplay(NULL))) return;
    if (flags & MOUSEEVENTF_LEFTDOWN) XTestFakeButtonEvent(dpy, 1, True, CurrentTime);
    if (flags & MOUSEEVENTF_LEFTUP) XTestFakeButtonEvent(dpy, 1, False, CurrentTime);
    if (flags & MOUSEEVENTF_RIGHTDOWN) XTestFakeButtonEvent(dpy, 3, True, CurrentTime);
    if (flags & MOUSEEVENTF_RIGHTUP) XTestFakeButtonEvent(dpy, 3, False, CurrentTime);
    if (flags & MOUSEEVENTF_MIDDLEDOWN) XTestFakeButtonEvent(dpy, 2, True, CurrentTime);
    if (flags & MOUSEEVENTF_MIDDLEUP) XTestFakeButtonEvent(dpy, 2, False, CurrentTime);
    XSync(dpy, False);
}
