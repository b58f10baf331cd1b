/*
 * Stand-in for the Windows DLLs that the program declares (winmm.dll, kernel32, user32), built by
 * the build into libcompassnative.so and mapped to those names by <dllmap> in ActiveCompass.exe.config.
 * winmm: the millisecond clock. kernel32: Sleep and the serial-port calls of clsRS232C, over POSIX
 * termios (the port name is a device path). user32: mouse button and key events, sent to the X server
 * by XTest, and VkKeyScanW for a US keyboard layout.
 */
#define _GNU_SOURCE
#include <errno.h>
#include <fcntl.h>
#include <stdint.h>
#include <string.h>
#include <termios.h>
#include <time.h>
#include <unistd.h>
#include <X11/Xlib.h>
#include <X11/keysym.h>
#include <X11/extensions/XTest.h>

/* ---- winmm ---- */
unsigned int timeGetTime(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (unsigned int)((long long)ts.tv_sec * 1000 + ts.tv_nsec / 1000000);
}
unsigned int timeBeginPeriod(unsigned int period) { (void)period; return 0; }
unsigned int timeEndPeriod(unsigned int period) { (void)period; return 0; }

/* ---- kernel32 ---- */
void Sleep(unsigned int ms) { usleep((useconds_t)ms * 1000); }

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

static Display *dpy;
static int display(void) { return dpy || (dpy = XOpenDisplay(NULL)); }

void mouse_event(int flags, int dx, int dy, int data, intptr_t extra)
{
    (void)dx; (void)dy; (void)data; (void)extra;
    if (!display()) return;
    if (flags & MOUSEEVENTF_LEFTDOWN) XTestFakeButtonEvent(dpy, 1, True, CurrentTime);
    if (flags & MOUSEEVENTF_LEFTUP) XTestFakeButtonEvent(dpy, 1, False, CurrentTime);
    if (flags & MOUSEEVENTF_RIGHTDOWN) XTestFakeButtonEvent(dpy, 3, True, CurrentTime);
    if (flags & MOUSEEVENTF_RIGHTUP) XTestFakeButtonEvent(dpy, 3, False, CurrentTime);
    if (flags & MOUSEEVENTF_MIDDLEDOWN) XTestFakeButtonEvent(dpy, 2, True, CurrentTime);
    if (flags & MOUSEEVENTF_MIDDLEUP) XTestFakeButtonEvent(dpy, 2, False, CurrentTime);
    XSync(dpy, False);
}

/* The punctuation keys of a US keyboard: their virtual-key codes, and the character each gives
 * without and with SHIFT. A printable ASCII character is its own keysym. */
static const int oem_vk[] = {0xC0, 0xBD, 0xBB, 0xDB, 0xDD, 0xDC, 0xBA, 0xDE, 0xBC, 0xBE, 0xBF};
static const char oem_plain[] = "`-=[]\\;',./", oem_shifted[] = "~_+{}|:\"<>?", digit_shifted[] = ")!@#$%^&*(";

/* The key and, in bit 8, the SHIFT that type ch; -1 when no key types it. */
short VkKeyScanW(uint16_t ch)
{
    const char *p;
    if (ch >= 'a' && ch <= 'z') return (short)(ch - 'a' + 'A');
    if (ch >= 'A' && ch <= 'Z') return (short)(ch | 0x100);
    if ((ch >= '0' && ch <= '9') || ch == ' ') return (short)ch;
    if (ch == 0 || ch > 127) return -1;
    if ((p = strchr(digit_shifted, ch))) return (short)(('0' + (p - digit_shifted)) | 0x100);
    if ((p = strchr(oem_plain, ch))) return (short)oem_vk[p - oem_plain];
    if ((p = strchr(oem_shifted, ch))) return (short)(oem_vk[p - oem_shifted] | 0x100);
    return -1;
}

static KeySym keysym_of(int vk)
{
    static const struct { int vk; KeySym sym; } named[] = {
        {0x03, XK_Break}, {0x08, XK_BackSpace}, {0x09, XK_Tab}, {0x0D, XK_Return}, {0x10, XK_Shift_L},
        {0x11, XK_Control_L}, {0x12, XK_Alt_L}, {0x13, XK_Pause}, {0x14, XK_Caps_Lock}, {0x1B, XK_Escape},
        {0x20, XK_space}, {0x21, XK_Prior}, {0x22, XK_Next}, {0x23, XK_End}, {0x24, XK_Home}, {0x25, XK_Left},
        {0x26, XK_Up}, {0x27, XK_Right}, {0x28, XK_Down}, {0x2C, XK_Print}, {0x2D, XK_Insert},
        {0x2E, XK_Delete}, {0x2F, XK_Help}, {0x6A, XK_KP_Multiply}, {0x6B, XK_KP_Add},
        {0x6D, XK_KP_Subtract}, {0x6F, XK_KP_Divide}, {0x90, XK_Num_Lock}, {0x91, XK_Scroll_Lock}};
    if (vk >= '0' && vk <= '9') return XK_0 + (vk - '0');
    if (vk >= 'A' && vk <= 'Z') return XK_a + (vk - 'A');
    if (vk >= 0x70 && vk <= 0x7F) return XK_F1 + (vk - 0x70);
    for (unsigned i = 0; i < sizeof oem_vk / sizeof oem_vk[0]; i++)
        if (vk == oem_vk[i]) return (KeySym)(unsigned char)oem_plain[i];
    for (unsigned i = 0; i < sizeof named / sizeof named[0]; i++)
        if (vk == named[i].vk) return named[i].sym;
    return NoSymbol;
}

#define KEYEVENTF_KEYUP 0x02

void keybd_event(unsigned char vk, unsigned char scan, int flags, intptr_t extra)
{
    KeyCode code;
    (void)scan; (void)extra;
    if (!display() || !(code = XKeysymToKeycode(dpy, keysym_of(vk)))) return;
    XTestFakeKeyEvent(dpy, code, !(flags & KEYEVENTF_KEYUP), CurrentTime);
    XSync(dpy, False);
}
