/* Stand-in for Windows' winmm.dll, built as libwinmm.so so that Mono loads it for the
   `Declare ... Lib "winmm.dll"` lines of Audio.vb and MidiModule.vb. It holds only the
   functions those lines declare: it reports one wave output (a plain stand-in for the sound
   card; the sound itself goes through the AudioDjStudio stand-in), one MIDI input port and two
   MIDI output ports. The input port reads the named pipe (FIFO) that TEATRO_MIDI_IN names:
   each message written to it (a status byte and its data bytes, such as 90 3C 7F or the
   quarter frame F1 xx) reaches the midiInOpen callback as MIM_DATA while the port is started;
   bytes that follow no status are skipped. Each short message sent to an output port is
   appended as a line of hex bytes ("90 3C 7F") to the file that TEATRO_MIDI_OUT names. Both
   variables are read when a port opens; without them the ports take and give nothing. MIDI
   streams have no device. Strings arrive as UTF-8. */
#include <fcntl.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

#define MMSYSERR_NOERROR 0
#define MMSYSERR_BADDEVICEID 2
#define MMSYSERR_ALLOCATED 4
#define MMSYSERR_INVALHANDLE 5
#define MIM_DATA 0x3C3
#define IN_HANDLE 0x100
#define OUT_HANDLE 0x200 /* plus the device ID */

int32_t waveOutGetNumDevs(void) { return 1; }

/* The structures as Mono lays them out for the Auto declares: 32 one-byte characters. */
typedef struct { int16_t mid, pid; int32_t version; char label[32]; int32_t support; } in_caps;
typedef struct {
    int16_t mid, pid; int32_t version; char label[32];
    int16_t technology, voices, notes, channel_mask; int32_t support;
} out_caps;

typedef void (*in_callback)(int32_t handle, int32_t msg, int32_t instance, int32_t param1, int32_t param2);

static struct {
    int open, fd;
    volatile int started, closing;
    in_callback callback;
    int32_t instance;
    struct timespec start;
    pthread_t reader;
} in;
static char *out_path[2];
static int out_open[2];

int32_t midiInGetNumDevs(void) { return 1; }
int32_t midiOutGetNumDevs(void) { return 2; }

int32_t midiInGetDevCaps(int32_t id, void *caps, int32_t size)
{
    in_caps c = { 0, 0, 0, "MIDI In (pipe)", 0 };
    if (id != 0) return MMSYSERR_BADDEVICEID;
    memcpy(caps, &c, size < (int32_t)sizeof c ? size : sizeof c);
    return MMSYSERR_NOERROR;
}

int32_t midiOutGetDevCaps(int32_t id, void *caps, int32_t size)
{
    out_caps c = { 0, 0, 0, "MIDI Out 0 (file)", 1, 0, 0, (int16_t)0xFFFF, 0 }; /* 1: MOD_MIDIPORT */
    if (id < 0 || id > 1) return MMSYSERR_BADDEVICEID;
    c.label[9] = (char)('0' + id); /* "MIDI Out 1 (file)" for device 1 */
    memcpy(caps, &c, size < (int32_t)sizeof c ? size : sizeof c);
    return MMSYSERR_NOERROR;
}

/* Bytes in a message with this status: notes, controllers, pitch bend and song position
   take two data bytes; program change, channel pressure, quarter frame and song select one. */
static int message_length(int status)
{
    if (status < 0xC0 || (status >= 0xE0 && status < 0xF0) || status == 0xF2) return 3;
    if (status < 0xE0 || status == 0xF1 || status == 0xF3) return 2;
    return 1;
}

/* Hands one message (data[0]) and its time (data[1]) to the midiInOpen callback. */
static void *deliver(void *data)
{
    in.callback(IN_HANDLE, MIM_DATA, in.instance, ((int32_t *)data)[0], ((int32_t *)data)[1]);
    return NULL;
}

static void *read_pipe(void *unused)
{
    unsigned char byte, message[3];
    int have = 0;
    struct pollfd fifo = { in.fd, POLLIN, 0 };
    while (!in.closing) {
        if (poll(&fifo, 1, 50) <= 0 || read(in.fd, &byte, 1) != 1) continue;
        if (byte >= 0x80) { memset(message, 0, 3); have = 0; }
        else if (have == 0) continue;
        message[have++] = byte;
        if (have < message_length(message[0])) continue;
        have = 0;
        if (in.started) {
            struct timespec now;
            int32_t data[2];
            pthread_t deliverer;
            clock_gettime(CLOCK_MONOTONIC, &now);
            data[0] = message[0] | message[1] << 8 | message[2] << 16;
            data[1] = (now.tv_sec - in.start.tv_sec) * 1000 + (now.tv_nsec - in.start.tv_nsec) / 1000000;
            /* A thread of its own, which ends with the call, so the runtime keeps no thread of this
               reader's and the program can end while the port is open. */
            if (pthread_create(&deliverer, NULL, deliver, data) == 0) pthread_join(deliverer, NULL);
        }
    }
    return NULL;
}

/* 0 is success, any other value the error code. */
int32_t midiInOpen(int32_t *handle, int32_t id, void *callback, int32_t instance, int32_t flags)
{
    const char *path = getenv("TEATRO_MIDI_IN");
    *handle = 0;
    if (id != 0) return MMSYSERR_BADDEVICEID;
    if (in.open) return MMSYSERR_ALLOCATED;
    /* Read and write, so that opening does not wait for a writer and a writer closing is no end. */
    in.fd = path ? open(path, O_RDWR | O_NONBLOCK) : -1;
    in.callback = (in_callback)callback;
    in.instance = instance;
    in.started = in.closing = 0;
    pthread_create(&in.reader, NULL, read_pipe, NULL);
    in.open = 1;
    *handle = IN_HANDLE;
    return MMSYSERR_NOERROR;
}

int32_t midiInStart(int32_t h)
{
    if (h != IN_HANDLE || !in.open) return MMSYSERR_INVALHANDLE;
    clock_gettime(CLOCK_MONOTONIC, &in.start);
    in.started = 1;
    return MMSYSERR_NOERROR;
}

int32_t midiInStop(int32_t h)
{
    if (h != IN_HANDLE || !in.open) return MMSYSERR_INVALHANDLE;
    in.started = 0;
    return MMSYSERR_NOERROR;
}

int32_t midiInClose(int32_t h)
{
    if (h != IN_HANDLE || !in.open) return MMSYSERR_INVALHANDLE;
    in.started = 0;
    in.closing = 1;
    pthread_join(in.reader, NULL);
    if (in.fd >= 0) close(in.fd);
    in.open = 0;
    return MMSYSERR_NOERROR;
}

int32_t midiOutOpen(int32_t *handle, int32_t id, int32_t callback, int32_t data, int32_t flags)
{
    const char *path = getenv("TEATRO_MIDI_OUT");
    *handle = 0;
    if (id < 0 || id > 1) return MMSYSERR_BADDEVICEID;
    if (out_open[id]) return MMSYSERR_ALLOCATED;
    out_path[id] = path ? strdup(path) : NULL;
    out_open[id] = 1;
    *handle = OUT_HANDLE + id;
    return MMSYSERR_NOERROR;
}

int32_t midiOutClose(int32_t h)
{
    int id = h - OUT_HANDLE;
    if (id < 0 || id > 1 || !out_open[id]) return MMSYSERR_INVALHANDLE;
    free(out_path[id]);
    out_path[id] = NULL;
    out_open[id] = 0;
    return MMSYSERR_NOERROR;
}

int32_t midiOutShortMsg(int32_t h, int32_t msg)
{
    int id = h - OUT_HANDLE, i, length = message_length(msg & 0xFF);
    FILE *file;
    if (id < 0 || id > 1 || !out_open[id]) return MMSYSERR_INVALHANDLE;
    if (out_path[id] == NULL || (file = fopen(out_path[id], "a")) == NULL) return MMSYSERR_NOERROR;
    for (i = 0; i < length; i++) fprintf(file, i ? " %02X" : "%02X", (msg >> (8 * i)) & 0xFF);
    fputc('\n', file);
    fclose(file);
    return MMSYSERR_NOERROR;
}

int32_t midiStreamOpen(int32_t *handle, int32_t *id, int32_t count, void *callback, int32_t instance, int32_t flags)
{ *handle = 0; return MMSYSERR_BADDEVICEID; }
int32_t midiStreamClose(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamOut(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamPause(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamRestart(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamStop(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutPrepareHeader(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutUnprepareHeader(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }

/* The caller passes a buffer of TextLength characters (a StringBuilder); the text is written into it. */
static int32_t error_text(int32_t code, char *text, int32_t length)
{
    const char *message = code == MMSYSERR_NOERROR ? "No error"
        : code == MMSYSERR_BADDEVICEID ? "No MIDI device with this ID"
        : code == MMSYSERR_ALLOCATED ? "The MIDI device is already open"
        : code == MMSYSERR_INVALHANDLE ? "Invalid MIDI handle" : "Unknown MIDI error";
    if (text == NULL || length <= 0) return MMSYSERR_BADDEVICEID;
    snprintf(text, length, "%s", message);
    return MMSYSERR_NOERROR;
}
int32_t midiInGetErrorText(int32_t code, char *text, int32_t length) { return error_text(code, text, length); }
int32_t midiOutGetErrorText(int32_t code, char *text, int32_t length) { return error_text(code, text, length); }
