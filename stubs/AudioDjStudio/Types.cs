// Stand-in for the types of the AudioDjStudio sound playback control that Teatro's files use:
// its enumerations, event arguments, the records it fills, and the managers of its devices and
// renderers (ASIO, WASAPI, VST hosting, VU meters, graphic bars, the volume curve designer).
// The managers are plain stand-ins: there is no ASIO device and no VST plug-in, and the meters,
// bars and curve designer keep what they are told without drawing anything.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace AudioDjStudio
{
    /// <summary>
    /// Each device manager keeps what it is told, keyed by player index, bar handle or designer ID,
    /// and returns 0 on success or AudioDjStudio.ErrInvalidIndex for a key it never created. ASIO
    /// and VST calls return fixed values whatever their arguments are, and IndexedValues gives the
    /// type's default for an index never set. Graphic bar handles and curve designer IDs are
    /// numbered from 1 in order of creation. Bar values are clamped into the bar's range, and bar
    /// settings are copied memberwise both when stored and when read back.
    /// </summary>
    public enum enumErrorCodes { nAudioDjStudioErrorNone = 0 }
    public enum enumPlayerStatus { playerstatusStopped, playerstatusPlaying, playerstatusPaused }
    public enum enumScaleUnits { scaleMSec, scaleSec, scaleMin, scaleHM, scalePerc }
    public enum enumFileTypes { filetypeMP3 = 0 }
    public enum enumVolumeCurves { volumecurveLinear, volumecurveSlow, volumecurveFast, volumecurveSmooth }
    public enum enumSpeakers { speakerNone, speaker01, speaker02, speaker03, speaker04, speaker05, speaker06, speaker07, speaker08, speaker09, speaker10, speaker11 }
    public enum enumSpeakersConfig { speakerStereo, speakerQuad, speaker51, speaker71 }
    public enum enumCdStatus { cdsReady, cdsOccupied, cdsTrayOpened }
    public enum enumCdActions { cdOpenDoor, cdCloseDoor }
    public enum enumCddbAlbumInfo { cddbalbumTitle }
    public enum enumVstInfo { vst_info_name = 0, eName = 0, vst_info_vendor = 1, eVendorName = 1, vst_info_product = 2, eProductName = 2 }
    public enum enumVstParamInfo { eName, eLabel, eText }
    public enum enumAsioChannelModes { CH_MODE_STEREO }
    public enum enumWasapiDeviceTypes { Eadwasdt_playback }
    public enum enumWasapiChannelModes { Eadwascm_float32 }
    public enum enumGraphicBarOrientations { }

    public class PlayerEventArgs : EventArgs
    {
        public short nPlayerIndex;
        public PlayerEventArgs(short player) { nPlayerIndex = player; }
    }
    public class SoundLoadedEventArgs : PlayerEventArgs { public SoundLoadedEventArgs(short player) : base(player) { } }
    public class ExportToWavStopEventArgs : PlayerEventArgs { public ExportToWavStopEventArgs(short player) : base(player) { } }
    public class ExportToWavPercEventArgs : PlayerEventArgs
    {
        public short nPercentage;
        public ExportToWavPercEventArgs(short player, short percentage) : base(player) { nPercentage = percentage; }
    }
    public class CuePointReachedEventArgs : PlayerEventArgs
    {
        public string strCuePointName;
        public int nPosition;
        public CuePointReachedEventArgs(short player, string name, int position) : base(player) { strCuePointName = name; nPosition = position; }
    }
    public class VUMeterValueChangeEventArgs : PlayerEventArgs
    {
        public short nPeakLeft, nPeakRight;
        public VUMeterValueChangeEventArgs(short player) : base(player) { }
    }
    public class VstParamChangedEventArgs : PlayerEventArgs
    {
        public int nIdVst;
        public VstParamChangedEventArgs(short player) : base(player) { }
    }
    public class CdTrackEventArgs : EventArgs { }
    public class CdTrackPercEventArgs : EventArgs { public short nPercentage; }
    public class CddbServersListAvailableEventArgs : EventArgs
    {
        public short nServersCount;
        public CddbServersListAvailableEventArgs(short count) { nServersCount = count; }
    }
    public class CddbInfoEventArgs : EventArgs { public short nCdDriveIndex; public bool bSuccess; }

    /// <summary>What ReadSoundInfo2 reads from a loaded sound file.</summary>
    public class SoundInfo2
    {
        public enumFileTypes nFileType;
        public short nChannels, nWAVBitsPerSample;
        public int nFrequency;
        public string strMP3Tag1Title = "", strMP3Tag1Artist = "", strMP3Tag1Album = "", strMP3Tag1Year = "", strMP3Tag1Track = "", strMP3Tag1GenreString = "";
    }

    public class FaderSettings
    {
        public bool FadeInEnabled, FadeOutEnabled;
        public int FadeInLength, FadeOutLength, FadeInDelayFromMixStart, FadeOutDelayFromMixStart, FadeInSeekPos, FadeOutMode, FadeStartFromEnd;
    }

    /// <summary>Values kept per index, read and written as VB's Name(index).</summary>
    public sealed class IndexedValues<T>
    {
        readonly Dictionary<int, T> values = new Dictionary<int, T>();
        public T this[int index]
        {
            get { return values.TryGetValue(index, out var v) ? v : default(T); }
            set { values[index] = value; }
        }
    }

    public class VUMeterManager
    {
        readonly HashSet<int> created = new HashSet<int>();
        internal readonly IndexedValues<bool> Visible = new IndexedValues<bool>();
        public IndexedValues<Color> ColorBands { get; } = new IndexedValues<Color>();
        public IndexedValues<Color> ColorPeaks { get; } = new IndexedValues<Color>();
        public IndexedValues<Color> ColorBackground { get; } = new IndexedValues<Color>();
        public IndexedValues<bool> HasPeaks { get; } = new IndexedValues<bool>();
        public IndexedValues<int> ZoomPerc { get; } = new IndexedValues<int>();
        public enumErrorCodes Create(short player, IntPtr window) { created.Add(player); return 0; }
        public enumErrorCodes Show(short player, bool show) { return Known(player, () => Visible[player] = show); }
        public enumErrorCodes SetBackPictureFromHandle(short player, IntPtr bitmap) { return Known(player, () => { }); }
        enumErrorCodes Known(short player, Action act)
        {
            if (!created.Contains(player)) return AudioDjStudio.ErrInvalidIndex;
            act();
            return 0;
        }
    }

    public class GRAPHIC_BAR_SETTINGS
    {
        public bool bAutomaticDrop, bSmoothing, bAppearance3d;
        public enumGraphicBarOrientations nOrientation;
        public int nShape;
        public Color colorStart, colorEnd, colorBackground;
        internal GRAPHIC_BAR_SETTINGS Copy() { return (GRAPHIC_BAR_SETTINGS)MemberwiseClone(); }
    }

    public class GraphicBarsManager
    {
        internal sealed class Bar { public int Min, Max = 100, Value; public bool Visible; public GRAPHIC_BAR_SETTINGS Settings = new GRAPHIC_BAR_SETTINGS(); }
        internal readonly Dictionary<IntPtr, Bar> Bars = new Dictionary<IntPtr, Bar>();
        public IntPtr Create(IntPtr parent, int left, int top, int width, int height)
        {
            var handle = new IntPtr(Bars.Count + 1);
            Bars[handle] = new Bar();
            return handle;
        }
        public enumErrorCodes SetRange(IntPtr bar, int min, int max) { return On(bar, b => { b.Min = min; b.Max = max; }); }
        public enumErrorCodes SetValue(IntPtr bar, int value) { return On(bar, b => b.Value = Math.Max(b.Min, Math.Min(b.Max, value))); }
        public enumErrorCodes Show(IntPtr bar, bool show) { return On(bar, b => b.Visible = show); }
        public enumErrorCodes GetGraphicalSettings(IntPtr bar, ref GRAPHIC_BAR_SETTINGS settings)
        {
            GRAPHIC_BAR_SETTINGS copy = null;
            var result = On(bar, b => copy = b.Settings.Copy());
            if (copy != null) settings = copy;
            return result;
        }
        public enumErrorCodes SetGraphicalSettings(IntPtr bar, GRAPHIC_BAR_SETTINGS settings) { return On(bar, b => b.Settings = settings.Copy()); }
        enumErrorCodes On(IntPtr bar, Action<Bar> act)
        {
            if (!Bars.TryGetValue(bar, out var b)) return AudioDjStudio.ErrInvalidIndex;
            act(b);
            return 0;
        }
    }

    public class CurveDesignerManager
    {
        readonly Dictionary<int, bool> designers = new Dictionary<int, bool>();
        public int Create(IntPtr parent, int left, int top, int width, int height)
        {
            designers[designers.Count + 1] = false;
            return designers.Count;
        }
        public enumErrorCodes Show(int id, bool show)
        {
            if (!designers.ContainsKey(id)) return AudioDjStudio.ErrInvalidIndex;
            designers[id] = show;
            return 0;
        }
    }

    public class VolumeAutomationManager { public CurveDesignerManager CurveDesigner { get; } = new CurveDesignerManager(); }

    /// <summary>ASIO drivers: none on this machine.</summary>
    public class ASIOManager
    {
        public int DeviceGetCount() { return 0; }
        public int DeviceGetChannelsCount(short device, bool input) { return 0; }
        public string DeviceGetChannelDesc(short device, short channel, bool input) { return ""; }
        public int DeviceLatencyGet(int device, bool input) { return 0; }
        public enumErrorCodes DeviceStart(short device, int sampleRate, enumAsioChannelModes mode, int flags) { return AudioDjStudio.ErrNotAvailable; }
        public enumErrorCodes PlayerOutputChannelSet(short player, short channelPair) { return AudioDjStudio.ErrNotAvailable; }
        public enumErrorCodes ControlPanelDisplay(short device) { return AudioDjStudio.ErrNotAvailable; }
    }

    /// <summary>WASAPI: the one output device of the control, started or stopped as told.</summary>
    public class WASAPIManager
    {
        internal bool Started;
        internal int BufferMs;
        public enumErrorCodes DeviceGetCount(enumWasapiDeviceTypes type, ref int count) { count = 1; return 0; }
        public string DeviceGetDesc(int device, enumWasapiDeviceTypes type) { return device == 0 ? AudioDjStudio.OutputDeviceName : ""; }
        public enumErrorCodes DeviceLatencyGet(int device, enumWasapiDeviceTypes type, ref int latencyMs)
        {
            if (device != 0) return AudioDjStudio.ErrInvalidIndex;
            latencyMs = Started ? BufferMs : 0;
            return 0;
        }
        public enumErrorCodes DeviceStartShared(int device, enumWasapiDeviceTypes type, enumWasapiChannelModes mode, int bufferMs, int periodMs)
        {
            if (device != 0) return AudioDjStudio.ErrInvalidIndex;
            Started = true;
            BufferMs = bufferMs;
            return 0;
        }
        public enumErrorCodes DeviceStop(int device, enumWasapiDeviceTypes type, bool resetBuffer)
        {
            if (device != 0) return AudioDjStudio.ErrInvalidIndex;
            Started = false;
            return 0;
        }
    }

    public class VstEffectInfo
    {
        public int nRegisteredUniqueID, nVersion, nVstVersion, nVstMaxSupportedVersion, nInputChannels, nOutputChannels, nInitialDelay, ptrUnderlyingAEffect;
    }
    public class VstEditorInfo { public bool bIsEditorAvailable; public int nEditorWidth, nEditorHeight; }

    /// <summary>VST hosting: no plug-in can be loaded here, so every effect ID is unknown.</summary>
    public class VSTManager
    {
        public int EffectLoad(short player, string path, bool enable) { return (int)AudioDjStudio.ErrNotAvailable; }
        public enumErrorCodes EffectFree(int id) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes EffectEnable(short player, int id, bool enable, int priority) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes EffectFlush(short player, int id) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes EditorShow(short player, int id, bool show, IntPtr parent, int left, int top) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes EditorGetInfo(short player, int id, VstEditorInfo info) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes GetInfo(short player, int id, VstEffectInfo info) { return AudioDjStudio.ErrInvalidIndex; }
        public string GetInfoString(short player, int id, enumVstInfo info) { return ""; }
        public int ProgramsGetCount(short player, int id) { return (int)AudioDjStudio.ErrInvalidIndex; }
        public int ProgramGetCurrent(short player, int id) { return (int)AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes ProgramSetCurrent(short player, int id, short program) { return AudioDjStudio.ErrInvalidIndex; }
        public string ProgramNameGet(short player, int id, short program) { return ""; }
        public int ProgramParamsGetCount(short player, int id, short program) { return (int)AudioDjStudio.ErrInvalidIndex; }
        public string ProgramParamGetInfo(short player, int id, short program, short param, enumVstParamInfo info) { return ""; }
        public enumErrorCodes ProgramParamGetValue(short player, int id, short program, short param, ref float value) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes ProgramParamGetDefaultValue(short player, int id, short program, short param, ref float value) { return AudioDjStudio.ErrInvalidIndex; }
        public enumErrorCodes ProgramParamSetValue(short player, int id, short program, short param, float value) { return AudioDjStudio.ErrInvalidIndex; }
    }
}
