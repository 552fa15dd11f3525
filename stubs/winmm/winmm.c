/* Stand-in for Windows' winmm.dll, built as libwinmm.so so that Mono loads it for the
   `Declare ... Lib "winmm.dll"` lines of Audio.vb and MidiModule.vb. It holds only the
   functions those lines declare: it reports one wave output (a plain stand-in for the sound
   card; the sound itself goes through the AudioDjStudio stand-in) and no MIDI port, so every
   open fails with MMSYSERR_BADDEVICEID and every handle is invalid. Strings arrive as UTF-8. */
#include <stdint.h>
#include <string.h>

#define MMSYSERR_NOERROR 0
#define MMSYSERR_BADDEVICEID 2
#define MMSYSERR_INVALHANDLE 5

int64_t waveOutGetNumDevs(void) { return 1; } /* Audio.vb declares the result As Long */

int32_t midiInGetNumDevs(void) { return 0; }
int32_t midiOutGetNumDevs(void) { return 0; }
int32_t midiInGetDevCaps(int32_t id, void *caps, int32_t size) { return MMSYSERR_BADDEVICEID; }
int32_t midiOutGetDevCaps(int32_t id, void *caps, int32_t size) { return MMSYSERR_BADDEVICEID; }

int32_t midiInOpen(int32_t *handle, int32_t id, void *callback, int32_t instance, int32_t flags)
{ *handle = 0; return MMSYSERR_BADDEVICEID; }
int32_t midiOutOpen(int32_t *handle, int32_t id, int32_t callback, int32_t data, int32_t flags)
{ *handle = 0; return MMSYSERR_BADDEVICEID; }
int32_t midiStreamOpen(int32_t *handle, int32_t *id, int32_t count, void *callback, int32_t instance, int32_t flags)
{ *handle = 0; return MMSYSERR_BADDEVICEID; }

int32_t midiInClose(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiInStart(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiInStop(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutClose(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutShortMsg(int32_t h, int32_t msg) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamClose(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamOut(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamPause(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamRestart(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiStreamStop(int32_t h) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutPrepareHeader(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }
int32_t midiOutUnprepareHeader(int32_t h, void *hdr, int32_t size) { return MMSYSERR_INVALHANDLE; }

/* The caller passes a string of TextLength spaces by reference; the text is written into it. */
static int32_t error_text(int32_t code, char **text, int32_t length)
{
    const char *message = code == MMSYSERR_NOERROR ? "No error"
        : code == MMSYSERR_BADDEVICEID ? "No MIDI device with this ID"
        : code == MMSYSERR_INVALHANDLE ? "Invalid MIDI handle" : "Unknown MIDI error";
    if (text == NULL || *text == NULL || length <= 0) return MMSYSERR_BADDEVICEID;
    size_t room = strlen(*text) < (size_t)length - 1 ? strlen(*text) : (size_t)length - 1;
    strncpy(*text, message, room);
    (*text)[strlen(message) < room ? strlen(message) : room] = 0;
    return MMSYSERR_NOERROR;
}
int32_t midiInGetErrorText(int32_t code, char **text, int32_t length) { return error_text(code, text, length); }
int32_t midiOutGetErrorText(int32_t code, char **text, int32_t length) { return error_text(code, text, length); }
