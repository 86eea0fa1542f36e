/*
 * Serial port stand-in for kernel32.dll (a stand-in, not the Windows library).
 *
 * AwComm (src/TelsanoComm/AwComm.vb) drives a serial port through the Win32 functions of
 * kernel32.dll, which does not exist off Windows. Under Mono a dllmap in TelsanoComm's App.config
 * sends kernel32.dll to this library, which does the same work on a tty, with AwComm's signatures
 * and the Win32 layouts of DCB, COMMTIMEOUTS and COMSTAT:
 *   "\\.\COMn" opens the tty named COMn in the folder that COMM_PORT_DIR names; a port that is not
 *   there, or that is open already (share mode 0), fails as on Windows.
 *   A tty with no modem lines (a pseudo-terminal) is wired as a loopback plug: CTS follows the
 *   port's own RTS, DSR its own DTR, CD and RI are off.
 * Built by gcc into the programs' output folders (see src/TelsanoComm/TelsanoComm.vbproj).
 */
#include <asm/termios.h>
#include <errno.h>
#include <fcntl.h>
#include <limits.h>
#include <poll.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/file.h>
#include <time.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...);

typedef struct {
    uint32_t DCBlength, BaudRate, fBitFields;
    uint16_t wReserved, XonLim, XoffLim;
    uint8_t ByteSize, Parity, StopBits;
    char XonChar, XoffChar, ErrorChar, EofChar, EvtChar;
    uint16_t wReserved1;
} DCB;

typedef struct {
    uint32_t ReadIntervalTimeout, ReadTotalTimeoutMultiplier, ReadTotalTimeoutConstant;
    uint32_t WriteTotalTimeoutMultiplier, WriteTotalTimeoutConstant;
} COMMTIMEOUTS;

typedef struct {
    uint32_t fBitFields, cbInQue, cbOutQue;
} COMSTAT;

#define MAXDWORD 0xFFFFFFFFu
#define MS_CTS_ON 0x10
#define MS_DSR_ON 0x20
#define MS_RING_ON 0x40
#define MS_RLSD_ON 0x80
#define INVALID_HANDLE ((void *)(intptr_t)-1)
#define HANDLE_BASE 0x100
#define MAX_PORTS 64

typedef struct {
    int fd;                 /* 0 when the slot is free, else the descriptor + 1 */
    int loopback;           /* no modem lines: CTS = RTS, DSR = DTR */
    int rts, dtr;           /* the lines as set, for the loopback wiring */
    int ctsFlow, dsrFlow;   /* writes wait for CTS or DSR */
    COMMTIMEOUTS timeouts;
} Port;

static Port ports[MAX_PORTS];

static Port *port(void *handle)
{
    intptr_t index = (intptr_t)handle - HANDLE_BASE;
    if (index < 0 || index >= MAX_PORTS || ports[index].fd == 0)
        return NULL;
    return &ports[index];
}

static int fdOf(Port *p) { return p->fd - 1; }

static long long nowMs(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec * 1000LL + ts.tv_nsec / 1000000;
}

static int setLine(Port *p, int bit, int on)
{
    if (p->loopback) {
        if (bit == TIOCM_RTS) p->rts = on; else p->dtr = on;
        return 1;
    }
    return ioctl(fdOf(p), on ? TIOCMBIS : TIOCMBIC, &bit) == 0;
}

static int modemStatus(Port *p, int *status)
{
    int lines = 0;
    if (p->loopback) {
        *status = (p->rts ? MS_CTS_ON : 0) | (p->dtr ? MS_DSR_ON : 0);
        return 1;
    }
    if (ioctl(fdOf(p), TIOCMGET, &lines) != 0)
        return 0;
    *status = (lines & TIOCM_CTS ? MS_CTS_ON : 0) | (lines & TIOCM_DSR ? MS_DSR_ON : 0)
            | (lines & TIOCM_RNG ? MS_RING_ON : 0) | (lines & TIOCM_CAR ? MS_RLSD_ON : 0);
    return 1;
}

void *CreateFileA(const char *name, int access, int shareMode, int security, int disposition,
                  int flags, void *templateFile)
{
    const char *dir = getenv("COMM_PORT_DIR");
    char path[PATH_MAX];
    struct termios2 tio;
    int fd, lines, index;

    (void)access; (void)security; (void)disposition; (void)flags; (void)templateFile;
    if (name == NULL || dir == NULL)
        return INVALID_HANDLE;
    if (strncmp(name, "\\\\.\\", 4) == 0)
        name += 4;
    if (strchr(name, '/') != NULL || snprintf(path, sizeof path, "%s/%s", dir, name) >= (int)sizeof path)
        return INVALID_HANDLE;
    for (index = 0; index < MAX_PORTS && ports[index].fd != 0; index++)
        ;
    if (index == MAX_PORTS)
        return INVALID_HANDLE;
    fd = open(path, O_RDWR | O_NOCTTY | O_NONBLOCK);
    if (fd < 0)
        return INVALID_HANDLE;
    if (ioctl(fd, TCGETS2, &tio) != 0 || (shareMode == 0 && flock(fd, LOCK_EX | LOCK_NB) != 0)) {
        close(fd);
        return INVALID_HANDLE;
    }
    /* Raw bytes both ways, as a Windows serial port passes them. */
    tio.c_iflag &= ~(IGNBRK | BRKINT | PARMRK | ISTRIP | INLCR | IGNCR | ICRNL | IXON | IXOFF);
    tio.c_oflag &= ~OPOST;
    tio.c_lflag &= ~(ECHO | ECHONL | ICANON | ISIG | IEXTEN);
    tio.c_cflag |= CREAD | CLOCAL;
    tio.c_cc[VMIN] = 0;
    tio.c_cc[VTIME] = 0;
    ioctl(fd, TCSETS2, &tio);
    memset(&ports[index], 0, sizeof ports[index]);
    ports[index].fd = fd + 1;
    ports[index].loopback = ioctl(fd, TIOCMGET, &lines) != 0;
    return (void *)(intptr_t)(HANDLE_BASE + index);
}

int CloseHandle(void *handle)
{
    Port *p = port(handle);
    if (p == NULL)
        return 0;
    close(fdOf(p));
    p->fd = 0;
    return 1;
}

int SetCommState(void *handle, DCB *dcb)
{
    static const unsigned sizes[] = { CS5, CS6, CS7, CS8 };
    Port *p = port(handle);
    struct termios2 tio, check;
    unsigned parity[] = { 0, PARENB | PARODD, PARENB, PARENB | CMSPAR | PARODD, PARENB | CMSPAR };
    unsigned mask = CSIZE | PARENB | PARODD | CMSPAR | CSTOPB | CBAUD | CIBAUD;
    int dtrControl, rtsControl;

    if (p == NULL || dcb == NULL || dcb->BaudRate == 0 || dcb->ByteSize < 5 || dcb->ByteSize > 8
        || dcb->Parity > 4 || dcb->StopBits > 2 || dcb->XonChar == dcb->XoffChar)
        return 0;
    /* 1.5 stop bits go with 5 data bits only, and 2 stop bits never do. */
    if ((dcb->StopBits == 1 && dcb->ByteSize != 5) || (dcb->StopBits == 2 && dcb->ByteSize == 5))
        return 0;
    if (ioctl(fdOf(p), TCGETS2, &tio) != 0)
        return 0;
    tio.c_cflag &= ~(mask | CRTSCTS);
    tio.c_cflag |= BOTHER | sizes[dcb->ByteSize - 5] | parity[dcb->Parity] | (dcb->StopBits ? CSTOPB : 0);
    tio.c_ispeed = tio.c_ospeed = dcb->BaudRate;
    tio.c_iflag &= ~(INPCK | IXON | IXOFF);
    tio.c_iflag |= (dcb->fBitFields & 0x2 ? INPCK : 0) | (dcb->fBitFields & 0x100 ? IXON : 0)
                 | (dcb->fBitFields & 0x200 ? IXOFF : 0);
    tio.c_cc[VSTART] = dcb->XonChar;
    tio.c_cc[VSTOP] = dcb->XoffChar;
    p->ctsFlow = (dcb->fBitFields & 0x4) != 0;
    p->dsrFlow = (dcb->fBitFields & 0x8) != 0;
    if (p->ctsFlow && !p->loopback)
        tio.c_cflag |= CRTSCTS;
    if (ioctl(fdOf(p), TCSETS2, &tio) != 0 || ioctl(fdOf(p), TCGETS2, &check) != 0)
        return 0;
    /* The tty must have taken every setting, else the port cannot do it. A pseudo-terminal's
     * driver keeps no data bits or parity: it always carries whole bytes, as a virtual wire. */
    if (p->loopback)
        mask &= ~(CSIZE | PARENB | PARODD | CMSPAR);
    if ((check.c_cflag & mask) != (tio.c_cflag & mask) || check.c_ospeed != dcb->BaudRate)
        return 0;
    dtrControl = (dcb->fBitFields >> 4) & 3;
    rtsControl = (dcb->fBitFields >> 12) & 3;
    return setLine(p, TIOCM_DTR, dtrControl != 0) && setLine(p, TIOCM_RTS, rtsControl != 0);
}

int SetupComm(void *handle, int inQueue, int outQueue)
{
    (void)inQueue; (void)outQueue;
    return port(handle) != NULL;
}

int PurgeComm(void *handle, int flags)
{
    Port *p = port(handle);
    if (p == NULL || (flags & ~0xF) != 0)
        return 0;
    if ((flags & 0x8) && ioctl(fdOf(p), TCFLSH, TCIFLUSH) != 0)
        return 0;
    if ((flags & 0x4) && ioctl(fdOf(p), TCFLSH, TCOFLUSH) != 0)
        return 0;
    return 1;
}

int SetCommTimeouts(void *handle, COMMTIMEOUTS *timeouts)
{
    Port *p = port(handle);
    if (p == NULL || timeouts == NULL)
        return 0;
    p->timeouts = *timeouts;
    return 1;
}

int ClearCommError(void *handle, int *errors, COMSTAT *stat)
{
    Port *p = port(handle);
    int in = 0, out = 0;
    if (p == NULL || ioctl(fdOf(p), FIONREAD, &in) != 0 || ioctl(fdOf(p), TIOCOUTQ, &out) != 0)
        return 0;
    if (errors != NULL)
        *errors = 0;
    if (stat != NULL) {
        stat->fBitFields = 0;
        stat->cbInQue = in;
        stat->cbOutQue = out;
    }
    return 1;
}

int EscapeCommFunction(void *handle, int function)
{
    Port *p = port(handle);
    if (p == NULL)
        return 0;
    switch (function) {
    case 1: return ioctl(fdOf(p), TCXONC, TCOOFF) == 0;  /* SETXOFF */
    case 2: return ioctl(fdOf(p), TCXONC, TCOON) == 0;   /* SETXON */
    case 3: return setLine(p, TIOCM_RTS, 1);
    case 4: return setLine(p, TIOCM_RTS, 0);
    case 5: return setLine(p, TIOCM_DTR, 1);
    case 6: return setLine(p, TIOCM_DTR, 0);
    case 8: return ioctl(fdOf(p), TIOCSBRK) == 0;
    case 9: return ioctl(fdOf(p), TIOCCBRK) == 0;
    }
    return 0;
}

int GetCommModemStatus(void *handle, int *status)
{
    Port *p = port(handle);
    return p != NULL && status != NULL && modemStatus(p, status);
}

/* Waits for the descriptor until the deadline (-1: none); 0 when the time ran out. */
static int waitFor(Port *p, short events, long long deadline)
{
    struct pollfd pfd = { fdOf(p), events, 0 };
    long long left = deadline < 0 ? 50 : deadline - nowMs();
    if (left <= 0)
        return 0;
    poll(&pfd, 1, left < 50 ? (int)left : 50);
    return 1;
}

int ReadFile(void *handle, unsigned char *buffer, int length, int *read_, int overlapped)
{
    Port *p = port(handle);
    COMMTIMEOUTS t;
    long long start = nowMs(), last = 0, deadline = -1;
    int got = 0, failed = 0;

    (void)overlapped;
    if (p == NULL || buffer == NULL || length < 0)
        return 0;
    t = p->timeouts;
    if (t.ReadTotalTimeoutMultiplier != 0 || t.ReadTotalTimeoutConstant != 0)
        deadline = start + (long long)t.ReadTotalTimeoutMultiplier * length + t.ReadTotalTimeoutConstant;
    while (got < length) {
        ssize_t n = read(fdOf(p), buffer + got, length - got);
        long long limit = deadline;
        if (n > 0) {
            got += n;
            last = nowMs();
            continue;
        }
        if (n < 0 && errno != EAGAIN && errno != EINTR) {
            failed = 1;
            break;
        }
        /* MAXDWORD interval with no total time-out returns at once with what has arrived. */
        if (t.ReadIntervalTimeout == MAXDWORD && deadline < 0)
            break;
        if (got > 0 && t.ReadIntervalTimeout != 0 && t.ReadIntervalTimeout != MAXDWORD
            && (limit < 0 || last + t.ReadIntervalTimeout < limit))
            limit = last + t.ReadIntervalTimeout;
        if (!waitFor(p, POLLIN, limit))
            break;
    }
    if (read_ != NULL)
        *read_ = got;
    /* A time-out is no failure: the call succeeds with the bytes that came. */
    return !failed;
}

int WriteFile(void *handle, const unsigned char *buffer, int length, int *written, int overlapped)
{
    Port *p = port(handle);
    COMMTIMEOUTS t;
    long long deadline = -1;
    int sent = 0, status = 0, failed = 0;

    (void)overlapped;
    if (p == NULL || buffer == NULL || length < 0)
        return 0;
    t = p->timeouts;
    if (t.WriteTotalTimeoutMultiplier != 0 || t.WriteTotalTimeoutConstant != 0)
        deadline = nowMs() + (long long)t.WriteTotalTimeoutMultiplier * length + t.WriteTotalTimeoutConstant;
    while (sent < length) {
        ssize_t n;
        /* Output flow control held by CTS or DSR waits, as the serial driver does. */
        if ((p->ctsFlow && p->loopback) || p->dsrFlow) {
            if (!modemStatus(p, &status)) {
                failed = 1;
                break;
            }
            if ((p->ctsFlow && p->loopback && !(status & MS_CTS_ON)) || (p->dsrFlow && !(status & MS_DSR_ON))) {
                if (!waitFor(p, 0, deadline))
                    break;
                continue;
            }
        }
        n = write(fdOf(p), buffer + sent, length - sent);
        if (n > 0) {
            sent += n;
            continue;
        }
        if (n < 0 && errno != EAGAIN && errno != EINTR) {
            failed = 1;
            break;
        }
        if (!waitFor(p, POLLOUT, deadline))
            break;
    }
    if (written != NULL)
        *written = sent;
    return !failed;
}

int SetCommBreak(void *handle)
{
    Port *p = port(handle);
    return p != NULL && ioctl(fdOf(p), TIOCSBRK) == 0;
}

int ClearCommBreak(void *handle)
{
    Port *p = port(handle);
    return p != NULL && ioctl(fdOf(p), TIOCCBRK) == 0;
}
