// Stand-in for the enumerations, settings structures and event arguments of the Audio Sound
// Editor control, written from Teatro's AudioEditor form: only the names it uses. Where the form
// uses two names for one setting (efWav/eWav, e16Bit/wem16bitsFixedPoint ...), both are kept.
using System;
using System.Drawing;
using System.Reflection;

namespace AudioSoundEditor
{
    public enum ErrReturnCodes
    {
        ERR_NONE = 0,
        ERR_NO_SOUND_LOADED = 1,
        ERR_CANNOT_OPEN_FILE = 2,
        ERR_CANNOT_WRITE_FILE = 3,
        ERR_FORMAT_NOT_SUPPORTED = 4,
        ERR_CLIPBOARD_EMPTY = 5,
        ERR_OPERATION_CANCELLED = 6,
    }

    public enum enumFileTypes
    {
        soundfile_Wav = 1,
        eWaveform = soundfile_Wav,
        soundfile_Aif = 2,
        soundfile_Aac = 3,
        eMP3 = 4,
        eOggVorbis = 5,
    }

    public enum enumEncodingFormats
    {
        efWav = 0,
        eWav = efWav,
        efAiff = 1,
        efAac = 2,
        eMP3 = 3,
        eOggVorbis = 4,
    }

    public enum enumWavEncodeModes
    {
        wem16bitsFixedPoint = 0,
        e16Bit = wem16bitsFixedPoint,
        wem24bitsFixedPoint = 1,
        e24Bit = wem24bitsFixedPoint,
        wem32bitsFloatingPoint = 2,
        e32Bit = wem32bitsFloatingPoint,
    }

    public enum enumAIFFEncodeModes { aiffem16bitsFixedPoint = 0, aiffem24bitsFixedPoint = 1, aiffem32bitsFloatingPoint = 2 }

    public enum enumAacEncodeModes { aacemTVBR = 0 }

    public enum enumEditorSoundInfo
    {
        esiBitsPerSample = 0,
        SoundBitDepth = esiBitsPerSample,
        esiFileChannels = 1,
        SoundChannelMode = esiFileChannels,
        esiSampleRate = 2,
        SoundSampleRate = esiSampleRate,
    }

    /// <summary>0 loads a new sound; 3 inserts the loaded data at the position given by SetInsertPos.</summary>
    public enum enumLoadingModes { LOAD_MODE_NEW = 0, LOAD_MODE_INSERT = 3 }

    /// <summary>
    /// Declares no members in this stub, unlike the control's enumeration, which names the store
    /// modes, so only a cast number gives a value here.
    /// </summary>
    public enum enumStoreModes { }

    /// <summary>Bit n set: channel n is changed (1 left, 2 right, 255 all).</summary>
    public enum enumChannelMasks { }

    public enum enumVolumeScales { SCALE_LINEAR = 0, SCALE_LOG = 1 }

    /// <summary>Values are the number of samples summed up into one peak.</summary>
    public enum enumAnalyzerResolutions
    {
        e4Samples = 4, e8Samples = 8, e16Samples = 16, e32Samples = 32,
        e64Samples = 64, e128Samples = 128, e256Samples = 256,
    }

    public enum enumGraphicItemType { enumGraphicItemType_VerticalLine = 0 }

    public enum enumMouseActions
    {
        Editor_RangeStartMarkerSetPoint, Editor_RangeStartMarkerMoveXY,
        Editor_RangeEndMarkerSetPoint, Editor_RangeEndMarkerMoveXY,
        MouseWheelUp, MouseWheelDown,
    }

    public enum enumLineCaps { eFLAT = 0 }
    public enum enumLineDashCaps { eFLAT = 0 }
    public enum enumWaveformLineDashStyles { eSolid = 0 }
    /// <summary>
    /// These five enumerations declare no members in this stub, unlike the control's, which name
    /// their choices, so fields of these types stay 0 unless a number is cast.
    /// </summary>
    public enum enumBuddyAlignment { }
    public enum enumWaveScrollbarType { }
    public enum enumScrollbarWaveVisibleRangeType { }
    public enum enumTranspGlassType { }
    public enum enumWaveformSelectionMode { }

    public class WavFormatSettings { public enumWavEncodeModes EncodeMode; }
    public class AiffFormatSettings { public enumAIFFEncodeModes EncodeMode; }
    public class AacFormatSettings { public enumAacEncodeModes EncodeMode; public float Quality; }

    public class EncodeFormatsManager
    {
        public enumEncodingFormats FormatToUse;
        public WavFormatSettings WAV = new WavFormatSettings();
        public AiffFormatSettings AIFF = new AiffFormatSettings();
        public AacFormatSettings AAC = new AacFormatSettings();
    }

    public class WANALYZER_GENERAL_SETTINGS
    {
        public enumAnalyzerResolutions nResolution = enumAnalyzerResolutions.e256Samples;
        public float fVerticalZoomFactor = 1f;
        public bool bPlaybackLineVisible, bAutoRefresh, bAppearance3d;
    }

    public class WANALYZER_RULERS_SETTINGS
    {
        public bool bVisibleBottom;
        public Color colorBackground;
        public enumVolumeScales nAmplitudeScale;
    }

    public class WANALYZER_SCROLLBARS_SETTINGS
    {
        public bool bEnabledDuringPlayback, bVisibleTop;
        public Color colorThumb, colorVisibleRange;
        public enumWaveScrollbarType nType;
        public int nHeightInPixels, nVisibleRangeTranspGlassFactor;
        public enumScrollbarWaveVisibleRangeType nVisibleRangeType;
        public enumTranspGlassType nTransparentGlassType;
    }

    public class WANALYZER_WAVEFORM_SETTINGS
    {
        public bool bUseHalfColorsForPeaks;
        public Color colorWaveBackground, colorWaveLineCenter, colorWaveLinePeak;
        public Color colorWaveSelBackground, colorWaveLineSelCenter, colorWaveLineSelPeak;
        public enumWaveformSelectionMode nSelectionMode;
    }

    public class WANALYZER_VERTICAL_LINE
    {
        public Color color;
        public enumLineDashCaps nDashCap;
        public enumWaveformLineDashStyles nDashStyle;
        public enumLineCaps nHighCap, nLowCap;
        public int nTranspFactor;
    }

    public class WANALYZER_BUDDY_TEXT
    {
        public bool bKeepVisible;
        public Color colorText, colorTextOutline;
        public enumBuddyAlignment nAlignment;
        public int nOutlineWidth, nTranspFactor;
    }

    internal static class Settings
    {
        /// <summary>Copies every field of one settings structure into another of the same type.</summary>
        internal static T Copy<T>(T from, T to) where T : class
        {
            foreach (FieldInfo field in typeof(T).GetFields()) field.SetValue(to, field.GetValue(from));
            return to;
        }
    }

    public class SoundEditStartedEventArgs : EventArgs { }
    public class SoundLoadingPercEventArgs : EventArgs { public int nPercentage; }
    public class SoundEditPercEventArgs : EventArgs { public int nPercentage; }
    public class SoundExportPercEventArgs : EventArgs { public int nPercentage; }
    public class WaveAnalysisPercEventArgs : EventArgs { public int nPercentage; }
    public class SoundLoadingDoneEventArgs : EventArgs { public bool bResult; }
    public class SoundEditDoneEventArgs : EventArgs { public bool bResult; }
    public class SoundExportDoneEventArgs : EventArgs { public ErrReturnCodes nResult; }
    public class WaveAnalysisDoneEventArgs : EventArgs { public int nTotalPeaksDetected; }
    public class WaveAnalyzerLineEventArgs : EventArgs { public short nUniqueID; public int nPosInMs; }
    public class WaveAnalyzerLineMovingEventArgs : EventArgs { public short nUniqueID; public int nPosInMs; }

    public class WaveAnalyzerMouseNotificationEventArgs : EventArgs
    {
        public enumMouseActions nAction;
        public int nFlags, yPos, nPressPosInMs;
    }

    public class WaveAnalyzerSelectionChangeEventArgs : EventArgs
    {
        public bool bSelectionAvailable;
        public int nBeginPosInMs, nEndPosInMs;
    }
}
