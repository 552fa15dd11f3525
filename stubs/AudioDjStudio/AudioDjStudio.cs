// Stand-in for the AudioDjStudio sound playback control (MainForm.ADJS). Sound output and drivers
// are a plain stand-in: it offers one output device, keeps what it is told and reports the state
// it was set to. The CD drive is a plain stand-in too: with no TEATRO_CD_FOLDER there is none;
// when that variable names a folder there is one drive whose disc holds the folder's .wav files,
// in name order, as its tracks, and CDDB is replaced by one local server that reads the folder's
// album.txt (album title, artist, then one track title a line). A loaded file is really read
// (WAV and AIFF through NAudio, MP3 from its frame headers and ID3v1 tag), a playing player's
// position advances with the clock, SoundDone, CuePointReached and VolumeSlideCompleted come when
// the position or the slide reaches them, silence detection scans the samples and the WAV export
// really writes the file. Events are raised on the UI thread from a Windows Forms timer.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using NAudio.Wave;

namespace AudioDjStudio
{
    public class AudioDjStudio : Control
    {
        internal const enumErrorCodes ErrNotAvailable = (enumErrorCodes)(-1), ErrInvalidIndex = (enumErrorCodes)(-2),
            ErrNoSound = (enumErrorCodes)(-3), ErrFile = (enumErrorCodes)(-4);
        internal const string OutputDeviceName = "Default Output";
        const enumCdStatus CdNotPresent = (enumCdStatus)(-1);
        // File type numbers of ReadSoundInfo2, in the order Teatro's ReturnFiletype names them.
        const int FileWav = 1, FileMp2 = 2, FileMp1 = 3, FileAiff = 13;

        sealed class Player
        {
            public string Path;
            public int FileType, Channels, Frequency, Bits;
            public double DurationMs;
            public SoundInfo2 Tags = new SoundInfo2();
            public enumPlayerStatus Status;
            public double BaseMs, LastMs, EndMs = -1, LoopFromMs, Speed = 1;
            public bool Loop;
            public readonly Stopwatch Clock = new Stopwatch();
            public float Volume, SlideFrom, SlideTo;
            public double SlideMs;
            public bool Sliding;
            public readonly Stopwatch SlideClock = new Stopwatch();
            public readonly List<KeyValuePair<string, double>> Cues = new List<KeyValuePair<string, double>>();
            public readonly Dictionary<float, float> EqualizerBands = new Dictionary<float, float>();
            public double PositionMs => Status == enumPlayerStatus.playerstatusPlaying ? Math.Min(BaseMs + Clock.Elapsed.TotalMilliseconds * Speed, DurationMs) : BaseMs;
            public double RangeEndMs => EndMs > 0 ? Math.Min(EndMs, DurationMs) : DurationMs;
            public float CurrentVolume => Sliding ? SlideFrom + (SlideTo - SlideFrom) * (float)Math.Min(1, SlideMs <= 0 ? 1 : SlideClock.Elapsed.TotalMilliseconds / SlideMs) : Volume;
            public void MoveTo(double ms)
            {
                BaseMs = Math.Max(0, Math.Min(ms, DurationMs));
                LastMs = BaseMs - 0.001;
                Clock.Restart();
            }
        }

        Player[] players = new Player[0];
        readonly Timer clock = new Timer { Interval = 25 };
        List<Action> posted = new List<Action>();
        bool updating;

        public AudioDjStudio()
        {
            Visible = false;
            clock.Tick += (s, e) => OnClockTick();
            clock.Start();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) clock.Dispose();
            base.Dispose(disposing);
        }

#pragma warning disable CS0067 // raised only by devices that this stand-in does not have
        public event EventHandler<PlayerEventArgs> SoundDone, SoundStopped, SoundPaused, VolumeSlideCompleted, ExportToWavStart;
        public event EventHandler<SoundLoadedEventArgs> SoundLoaded;
        public event EventHandler<VUMeterValueChangeEventArgs> VUMeterValueChange;
        public event EventHandler WarnNoOutputDevice;
        public event EventHandler<CdTrackEventArgs> CdReadTrackStart, CdReadTrackStop;
        public event EventHandler<CdTrackPercEventArgs> CdReadTrackPercentage;
        public event EventHandler<ExportToWavPercEventArgs> ExportToWavPerc;
        public event EventHandler<ExportToWavStopEventArgs> ExportToWavStop;
        public event EventHandler<CddbServersListAvailableEventArgs> CddbServersListAvailable;
        public event EventHandler<CddbInfoEventArgs> CddbAlbumInfoAvailable;
        public event EventHandler<CuePointReachedEventArgs> CuePointReached;
        public event EventHandler<VstParamChangedEventArgs> VstParamChangedValue;
#pragma warning restore CS0067

        public VSTManager VST { get; } = new VSTManager();
        public ASIOManager ASIO { get; } = new ASIOManager();
        public WASAPIManager WASAPI { get; } = new WASAPIManager();
        public VUMeterManager DisplayVUMeter { get; } = new VUMeterManager();
        public GraphicBarsManager GraphicBarsManager { get; } = new GraphicBarsManager();
        public VolumeAutomationManager VolumeAutomation { get; } = new VolumeAutomationManager();
        public FaderSettings Fader { get; } = new FaderSettings();

        public enumScaleUnits ScaleUnits { get; set; }
        public enumErrorCodes LastError { get; private set; }
        public int BufferLength { get; set; }
        public int BufferUpdateTime { get => clock.Interval; set => clock.Interval = Math.Max(10, value); }
        public bool CheckOutputDevicesLatency { get; set; }
        public bool EnableAutoEqualiz { get; set; }
        public bool EnableMixingFeatures { get; set; }
        public bool EnableSpeakers { get; set; }

        public string GetEngineVersion() { return "stand-in"; }
        public string GetControlVersion() { return typeof(AudioDjStudio).Assembly.GetName().Version.ToString(); }

        // ---- engine and output device ----

        public enumErrorCodes InitDriversType(int driverType) { return Result(0); }

        public int InitSoundSystem(int playersCount, int outputDevice0, int outputDevice1, int outputDevice2, int outputDevice3)
        {
            players = Enumerable.Range(0, Math.Max(0, playersCount)).Select(i => new Player()).ToArray();
            LastError = 0;
            return players.Length;
        }

        public enumErrorCodes ResetEngine()
        {
            players = new Player[0];
            WASAPI.Started = false;
            return Result(0);
        }

        public int GetOutputDevicesCount() { return 1; }
        public string GetOutputDeviceDesc(short device) { return device == 0 ? OutputDeviceName : ""; }
        public int GetOutputDeviceLatency(int device) { return 0; }
        public int GetOutputSpeakersCount(short device) { return device == 0 ? 2 : 0; }
        public enumErrorCodes SetOutputSpeakersConfig(short device, enumSpeakersConfig config) { return Result(device == 0 ? 0 : ErrInvalidIndex); }
        public bool HwMixingIsSupported(short device) { return false; }
        public enumErrorCodes HwMixingEnable(short device, bool enable) { return Result(ErrNotAvailable); }
        public enumErrorCodes SetAutomaticBPM(bool enable) { return Result(0); }

        public enumErrorCodes StreamOutputDeviceSet(short player, short device) { return Accept(player, device == 0); }
        public enumErrorCodes StreamOutputSpeakerSet(short player, enumSpeakers speaker) { return Accept(player); }
        public enumErrorCodes StreamOutputSpeakersRearAndCenterSwap(short player) { return Accept(player); }
        public enumErrorCodes SetSampleRate(short player, int rate) { return Accept(player); }
        public enumErrorCodes SetSmoothingTimeOnSeekOps(short player, int ms) { return Accept(player); }
        public enumErrorCodes StreamVolumeSmoothingSet(short player, bool enable, int ms, enumVolumeCurves curve, int designerId) { return Accept(player); }
        public enumErrorCodes StreamBalanceSet(short player, int balance) { return Accept(player); }
        public enumErrorCodes PreAmplifierEnable(short player, bool enable) { return Accept(player); }
        public enumErrorCodes PreAmplifierSetValue(short player, float value, int scale) { return Accept(player); }
        public enumErrorCodes StreamPeakLevelsGet(short player, float[] peaks, int channels = 0, bool rms = false) { return Accept(player); }

        // ---- loading and information ----

        public enumErrorCodes LoadSoundFast(short player, string path)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            CloseSound(player);
            var loaded = ReadFile(path);
            if (loaded == null) return Result(ErrFile);
            loaded.Volume = p.Volume;
            players[player] = loaded;
            Post(() => SoundLoaded?.Invoke(this, new SoundLoadedEventArgs(player)));
            return Result(0);
        }

        /// <summary>A player with the file's header read, or null where it can't be read.</summary>
        static Player ReadFile(string path)
        {
            var p = new Player { Path = path };
            try
            {
                return ReadHeader(p) ? p : null;
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is FormatException || ex is ArgumentException || ex is InvalidDataException)
            {
                return null;
            }
        }

        static bool ReadHeader(Player p)
        {
            var head = new byte[12];
            using (var file = File.OpenRead(p.Path)) file.Read(head, 0, 12);
            var riff = Encoding.ASCII.GetString(head, 0, 4);
            var kind = Encoding.ASCII.GetString(head, 8, 4);
            if (riff == "RIFF" && kind == "WAVE") p.FileType = FileWav;
            else if (riff == "FORM" && (kind == "AIFF" || kind == "AIFC")) p.FileType = FileAiff;
            else if (head[0] == 'I' && head[1] == 'D' && head[2] == '3' || head[0] == 0xFF && (head[1] & 0xE0) == 0xE0
                || new[] { ".mp3", ".mp2", ".mp1" }.Contains(System.IO.Path.GetExtension(p.Path).ToLowerInvariant())) return ReadMp3(p);
            else return false;
            using (var reader = OpenReader(p))
            {
                p.Channels = reader.WaveFormat.Channels;
                p.Frequency = reader.WaveFormat.SampleRate;
                p.Bits = reader.WaveFormat.BitsPerSample;
                p.DurationMs = reader.TotalTime.TotalMilliseconds;
            }
            return true;
        }

        static WaveStream OpenReader(Player p)
        {
            if (p.FileType == FileWav) return new WaveFileReader(p.Path);
            if (p.FileType == FileAiff) return new AiffFileReader(p.Path);
            return null;
        }

        static bool ReadMp3(Player p)
        {
            using (var file = File.OpenRead(p.Path))
            {
                Id3v2Tag.ReadTag(file);
                long samples = 0;
                Mp3Frame frame;
                while ((frame = Mp3Frame.LoadFromStream(file, false)) != null)
                {
                    if (samples == 0)
                    {
                        p.Frequency = frame.SampleRate;
                        p.Channels = frame.ChannelMode == ChannelMode.Mono ? 1 : 2;
                        p.FileType = frame.MpegLayer == MpegLayer.Layer1 ? FileMp1 : frame.MpegLayer == MpegLayer.Layer2 ? FileMp2 : (int)enumFileTypes.filetypeMP3;
                    }
                    samples += frame.SampleCount;
                }
                if (samples == 0) return false;
                p.DurationMs = samples * 1000.0 / p.Frequency;
                if (file.Length < 128) return true;
                var tag = new byte[128];
                file.Position = file.Length - 128;
                file.Read(tag, 0, 128);
                if (Encoding.ASCII.GetString(tag, 0, 3) != "TAG") return true;
                var latin1 = Encoding.GetEncoding(28591);
                Func<int, int, string> text = (start, length) => latin1.GetString(tag, start, length).TrimEnd('\0', ' ');
                p.Tags.strMP3Tag1Title = text(3, 30);
                p.Tags.strMP3Tag1Artist = text(33, 30);
                p.Tags.strMP3Tag1Album = text(63, 30);
                p.Tags.strMP3Tag1Year = text(93, 4);
                p.Tags.strMP3Tag1Track = tag[125] == 0 && tag[126] != 0 ? tag[126].ToString() : "";
                p.Tags.strMP3Tag1GenreString = tag[127] == 255 ? "" : tag[127].ToString();
            }
            return true;
        }

        public enumErrorCodes ReadSoundInfo2(short player, SoundInfo2 info)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            info.nFileType = (enumFileTypes)p.FileType;
            info.nChannels = (short)p.Channels;
            info.nFrequency = p.Frequency;
            info.nWAVBitsPerSample = (short)p.Bits;
            info.strMP3Tag1Title = p.Tags.strMP3Tag1Title;
            info.strMP3Tag1Artist = p.Tags.strMP3Tag1Artist;
            info.strMP3Tag1Album = p.Tags.strMP3Tag1Album;
            info.strMP3Tag1Year = p.Tags.strMP3Tag1Year;
            info.strMP3Tag1Track = p.Tags.strMP3Tag1Track;
            info.strMP3Tag1GenreString = p.Tags.strMP3Tag1GenreString;
            return Result(0);
        }

        public enumErrorCodes CloseSound(short player)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            players[player] = new Player { Volume = p.Volume };
            return Result(0);
        }

        // ---- playback ----

        public enumErrorCodes PlaySound(short player) { return Play(player, 0, -1, false); }
        public enumErrorCodes PlaySound(short player, bool loop) { return Play(player, 0, -1, loop); }
        public enumErrorCodes PlaySound(short player, int from, int to) { return Play(player, from, to, false); }
        public enumErrorCodes PlaySound(short player, int from, int to, int loops) { return Play(player, from, to, loops != 0); }

        enumErrorCodes Play(short player, double from, double to, bool loop)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            bool range = to > 0;
            double start = range ? ToMs(p, from) : p.Status == enumPlayerStatus.playerstatusStopped ? p.BaseMs : p.PositionMs;
            p.EndMs = range ? ToMs(p, to) : -1;
            p.LoopFromMs = range ? ToMs(p, from) : 0;
            p.Loop = loop;
            if (start >= p.RangeEndMs) start = p.LoopFromMs;
            p.Status = enumPlayerStatus.playerstatusPlaying;
            p.MoveTo(start);
            return Result(0);
        }

        public enumErrorCodes PlaySoundEnableLoop(short player, int from, int to, int loops)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            p.LoopFromMs = ToMs(p, from);
            p.EndMs = to > 0 ? ToMs(p, to) : -1;
            p.Loop = loops != 0;
            return Result(0);
        }

        public enumErrorCodes PlaySoundDisableLoop(short player)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            p.Loop = false;
            return Result(0);
        }

        public enumErrorCodes PauseSound(short player)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            if (p.Status != enumPlayerStatus.playerstatusPlaying) return Result(ErrNotAvailable);
            p.BaseMs = p.PositionMs;
            p.Status = enumPlayerStatus.playerstatusPaused;
            Post(() => SoundPaused?.Invoke(this, new PlayerEventArgs(player)));
            return Result(0);
        }

        public enumErrorCodes ResumeSound(short player)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            if (p.Status != enumPlayerStatus.playerstatusPaused) return Result(ErrNotAvailable);
            p.Status = enumPlayerStatus.playerstatusPlaying;
            p.MoveTo(p.BaseMs);
            return Result(0);
        }

        public enumErrorCodes StopSound(short player)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            p.Status = enumPlayerStatus.playerstatusStopped;
            p.BaseMs = 0;
            p.Loop = false;
            Post(() => SoundStopped?.Invoke(this, new PlayerEventArgs(player)));
            return Result(0);
        }

        public enumErrorCodes SeekSound(short player, double position)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            p.MoveTo(ToMs(p, position));
            return Result(0);
        }

        public enumErrorCodes SetRatePerc(short player, float percent)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            if (p.Status == enumPlayerStatus.playerstatusPlaying) p.MoveTo(p.PositionMs);
            p.Speed = Math.Max(0.01, 1 + percent / 100.0);
            return Result(0);
        }

        public enumPlayerStatus GetPlayerStatus(short player) { return Get(player)?.Status ?? enumPlayerStatus.playerstatusStopped; }

        // ---- positions and durations, in ScaleUnits ----

        double ToMs(Player p, double value)
        {
            switch (ScaleUnits)
            {
                case enumScaleUnits.scaleSec: return value * 1000;
                case enumScaleUnits.scaleMin: return value * 60000;
                case enumScaleUnits.scaleHM: return value * 3600000;
                case enumScaleUnits.scalePerc: return value * p.DurationMs / 100;
                default: return value;
            }
        }

        double FromMs(Player p, double ms) { return ScaleUnits == enumScaleUnits.scalePerc ? (p.DurationMs > 0 ? ms * 100 / p.DurationMs : 0) : ms / ToMs(p, 1); }

        public enumErrorCodes SoundPositionGet(short player, ref double position, bool fromStart)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            position = FromMs(p, p.PositionMs);
            return Result(0);
        }

        public enumErrorCodes SoundDurationGet(short player, ref double duration, bool withRate)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            duration = FromMs(p, p.DurationMs);
            return Result(0);
        }

        public int GetSoundDuration(short player)
        {
            var p = Loaded(player);
            return p == null ? 0 : (int)Math.Round(FromMs(p, p.DurationMs));
        }

        public int GetCurrentPercentage(short player)
        {
            var p = Loaded(player);
            return p == null || p.DurationMs <= 0 ? 0 : (int)(p.PositionMs * 100 / p.DurationMs);
        }

        public string SoundPositionStringGet(short player, bool showHour, bool showMs, string separator, string msSeparator, int msDigits, bool fromStart)
        {
            return FromMsToFormattedTime(Loaded(player)?.PositionMs ?? 0, showHour, showMs, separator, msSeparator, msDigits);
        }

        public string SoundDurationStringGet(short player, bool showHour, bool showMs, string separator, string msSeparator, int msDigits, bool withRate)
        {
            return FromMsToFormattedTime(Loaded(player)?.DurationMs ?? 0, showHour, showMs, separator, msSeparator, msDigits);
        }

        /// <summary>[hh sep] mm sep ss [msSep fff], e.g. 3723456 ms with hour and ms: "01:02:03:456".</summary>
        public string FromMsToFormattedTime(double ms, bool showHour, bool showMs, string separator, string msSeparator, int msDigits)
        {
            long total = (long)Math.Max(0, Math.Round(ms));
            long minutes = total / 60000;
            var text = (showHour ? (minutes / 60).ToString("00") + separator : "") + (showHour ? minutes % 60 : minutes).ToString("00") + separator + (total / 1000 % 60).ToString("00");
            if (!showMs) return text;
            int digits = Math.Max(1, Math.Min(3, msDigits));
            return text + msSeparator + (total % 1000 / (long)Math.Pow(10, 3 - digits)).ToString(new string('0', digits));
        }

        // ---- volume ----

        public enumErrorCodes StreamVolumeLevelSet(short player, float level, int scale)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            p.Volume = level;
            return Result(0);
        }

        public enumErrorCodes StreamVolumeLevelGet(short player, ref float level, int scale)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            level = p.CurrentVolume;
            return Result(0);
        }

        public enumErrorCodes StreamVolumeSlide(short player, int durationMs, float target, int scale, enumVolumeCurves curve, int designerId)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            p.SlideFrom = p.CurrentVolume;
            p.SlideTo = target;
            p.SlideMs = durationMs;
            p.Sliding = true;
            p.SlideClock.Restart();
            return Result(0);
        }

        public bool StreamVolumeIsSliding(short player) { return Get(player)?.Sliding ?? false; }

        // ---- cue points, silence detection, equaliser ----

        public enumErrorCodes CuePointsAdd(short player, string name, int position)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            if (p.Cues.Any(c => c.Key == name)) return Result(ErrInvalidIndex);
            p.Cues.Add(new KeyValuePair<string, double>(name, ToMs(p, position)));
            return Result(0);
        }

        public enumErrorCodes CuePointsRemove(short player, string name)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            return Result(p.Cues.RemoveAll(c => c.Key == name) > 0 ? 0 : ErrInvalidIndex);
        }

        public int CuePointsGetCount(short player) { return Get(player)?.Cues.Count ?? 0; }

        public string CuePointsGetName(short player, int index)
        {
            var p = Get(player);
            return p != null && index >= 0 && index < p.Cues.Count ? p.Cues[index].Key : "";
        }

        public bool CuePointsIsEnabled(short player, string name) { return Get(player)?.Cues.Any(c => c.Key == name) ?? false; }

        /// <summary>First and last position (ms) where a sample reaches level, 0..32767 being full scale.</summary>
        public enumErrorCodes SilenceDetectionOnPlayer(short player, int level, int minLength, ref int startMs, ref int endMs)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            using (var reader = OpenReader(p))
            {
                if (reader == null) return Result(ErrNotAvailable);
                var samples = reader.ToSampleProvider();
                int channels = samples.WaveFormat.Channels, rate = samples.WaveFormat.SampleRate, count;
                float threshold = level / 32767f;
                long frame = 0, first = -1, last = -1;
                var buffer = new float[rate * channels];
                while ((count = samples.Read(buffer, 0, buffer.Length)) > 0)
                {
                    for (int i = 0; i < count; i++)
                        if (Math.Abs(buffer[i]) >= threshold)
                        {
                            if (first < 0) first = frame + i / channels;
                            last = frame + i / channels;
                        }
                    frame += count / channels;
                }
                if (first < 0) return Result(ErrNotAvailable);
                startMs = (int)(first * 1000 / rate);
                endMs = (int)(last * 1000 / rate);
            }
            return Result(0);
        }

        public enumErrorCodes EqualizerBandAdd(short player, float frequency, float bandwidth, float gain)
        {
            var p = Get(player);
            if (p == null || p.EqualizerBands.ContainsKey(frequency)) return Result(ErrInvalidIndex);
            p.EqualizerBands[frequency] = gain;
            return Result(0);
        }

        public enumErrorCodes EqualizerBandRemove(short player, float frequency)
        {
            var p = Get(player);
            return Result(p != null && p.EqualizerBands.Remove(frequency) ? 0 : ErrInvalidIndex);
        }

        public enumErrorCodes EqualizerBandSetGain(short player, float frequency, float gain)
        {
            var p = Get(player);
            if (p == null || !p.EqualizerBands.ContainsKey(frequency)) return Result(ErrInvalidIndex);
            p.EqualizerBands[frequency] = gain;
            return Result(0);
        }

        public enumErrorCodes EqualizerReset(short player)
        {
            var p = Get(player);
            if (p == null) return Result(ErrInvalidIndex);
            p.EqualizerBands.Clear();
            return Result(0);
        }

        // ---- WAV export ----

        /// <summary>Writes the loaded sound from..to (to -1: the end) as a WAV file; the events follow from the timer.</summary>
        public enumErrorCodes RequestSoundExportToWav(short player, string path, int from, int to)
        {
            var p = Loaded(player);
            if (p == null) return LastError;
            try
            {
                using (var reader = OpenReader(p))
                {
                    if (reader == null) return Result(ErrNotAvailable);
                    int align = reader.WaveFormat.BlockAlign;
                    Func<double, long> bytes = ms => (long)(ms * reader.WaveFormat.AverageBytesPerSecond / 1000) / align * align;
                    long end = to > 0 ? Math.Min(bytes(ToMs(p, to)), reader.Length) : reader.Length;
                    reader.Position = Math.Min(bytes(ToMs(p, from)), end);
                    using (var writer = new WaveFileWriter(path, reader.WaveFormat))
                    {
                        var buffer = new byte[align * 4096];
                        int count;
                        while (reader.Position < end && (count = reader.Read(buffer, 0, (int)Math.Min(buffer.Length, end - reader.Position))) > 0)
                            writer.Write(buffer, 0, count);
                    }
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is ArgumentException)
            {
                return Result(ErrFile);
            }
            Post(() => ExportToWavStart?.Invoke(this, new PlayerEventArgs(player)));
            Post(() => ExportToWavPerc?.Invoke(this, new ExportToWavPercEventArgs(player, 100)));
            Post(() => ExportToWavStop?.Invoke(this, new ExportToWavStopEventArgs(player)));
            return Result(0);
        }

        // ---- CD drive: the folder named by TEATRO_CD_FOLDER, read at each call ----

        const string CdFolderVariable = "TEATRO_CD_FOLDER", AlbumFile = "album.txt";
        bool trayOpen;
        string[] album;

        static string CdFolder(int drive)
        {
            var folder = Environment.GetEnvironmentVariable(CdFolderVariable);
            return drive == 0 && !string.IsNullOrEmpty(folder) && Directory.Exists(folder) ? folder : null;
        }

        /// <summary>The disc's track files in name order; none while the tray is open.</summary>
        string[] CdTracks(int drive)
        {
            var folder = CdFolder(drive);
            if (folder == null || trayOpen) return new string[0];
            return Directory.GetFiles(folder).Where(f => Path.GetExtension(f).Equals(".wav", StringComparison.OrdinalIgnoreCase))
                .OrderBy(f => Path.GetFileName(f), StringComparer.OrdinalIgnoreCase).ToArray();
        }

        string CdTrack(short drive, short track)
        {
            var tracks = CdTracks(drive);
            return track >= 1 && track <= tracks.Length ? tracks[track - 1] : null;
        }

        public enumErrorCodes EnableCdMonitor(bool enable) { return Result(0); }
        public short GetCdDriveCount() { return (short)(CdFolder(0) == null ? 0 : 1); }
        public string GetCdDriveLetter(short drive) { return CdFolder(drive) == null ? "" : "cd"; }
        public string GetCdDriveDesc(short drive) { return CdFolder(drive) ?? ""; }
        public enumCdStatus GetCdStatus(short drive) { return CdFolder(drive) == null ? CdNotPresent : trayOpen ? enumCdStatus.cdsTrayOpened : enumCdStatus.cdsReady; }
        public short GetCdNumTracks(short drive) { return (short)CdTracks(drive).Length; }

        /// <summary>The track file's length in seconds.</summary>
        public double GetCdTrackDuration(short drive, short track)
        {
            var path = CdTrack(drive, track);
            var p = path == null ? null : ReadFile(path);
            return p == null ? 0 : p.DurationMs / 1000;
        }

        public enumErrorCodes PerformActionOnCd(short drive, enumCdActions action)
        {
            if (CdFolder(drive) == null) return Result(ErrInvalidIndex);
            trayOpen = action == enumCdActions.cdOpenDoor;
            return Result(0);
        }

        /// <summary>Loads the track's file into the player; the read events follow from the timer.</summary>
        public enumErrorCodes LoadTrackFromCd(short player, short drive, short track)
        {
            var path = CdTrack(drive, track);
            if (path == null) return Result(ErrInvalidIndex);
            if (LoadSoundFast(player, path) != 0) return LastError;
            Post(() => CdReadTrackStart?.Invoke(this, new CdTrackEventArgs()));
            Post(() => CdReadTrackPercentage?.Invoke(this, new CdTrackPercEventArgs { nPercentage = 100 }));
            Post(() => CdReadTrackStop?.Invoke(this, new CdTrackEventArgs()));
            return LastError;
        }

        // ---- CDDB: one local server, the album file in the disc's folder ----

        public enumErrorCodes CddbRequestServersList()
        {
            Post(() => CddbServersListAvailable?.Invoke(this, new CddbServersListAvailableEventArgs(1)));
            return Result(0);
        }

        public string CddbGetServerName(int server) { return server == 0 ? "local " + AlbumFile : ""; }

        /// <summary>Reads the album file; with none (or no disc) the disc is reported unknown.</summary>
        public enumErrorCodes CddbRequestAlbumInfo(int drive, int server)
        {
            var folder = server == 0 && !trayOpen ? CdFolder(drive) : null;
            var file = folder == null ? null : Path.Combine(folder, AlbumFile);
            album = file != null && File.Exists(file) ? File.ReadAllLines(file) : null;
            bool known = album != null;
            Post(() => CddbAlbumInfoAvailable?.Invoke(this, new CddbInfoEventArgs { nCdDriveIndex = (short)drive, bSuccess = known }));
            return Result(0);
        }

        public string CddbGetAlbumInfo(short drive, enumCddbAlbumInfo info) { return info == enumCddbAlbumInfo.cddbalbumTitle ? AlbumLine(drive, 0) : ""; }
        public string CddbGetTrackTitle(short drive, short track) { return track >= 1 ? AlbumLine(drive, track + 1) : ""; }
        string AlbumLine(short drive, int line) { return drive == 0 && album != null && line < album.Length ? album[line].Trim() : ""; }

        // ---- helpers and the clock ----

        Player Get(short player) { return player >= 0 && player < players.Length ? players[player] : null; }

        Player Loaded(short player)
        {
            var p = Get(player);
            LastError = p == null ? ErrInvalidIndex : p.Path == null ? ErrNoSound : 0;
            return p?.Path == null ? null : p;
        }

        enumErrorCodes Accept(short player, bool valid = true) { return Result(Get(player) == null || !valid ? ErrInvalidIndex : 0); }

        enumErrorCodes Result(enumErrorCodes code) { return LastError = code; }

        void Post(Action action) { posted.Add(action); }

        void OnClockTick()
        {
            var due = posted;
            posted = new List<Action>();
            foreach (var action in due) action();
            if (updating) return;
            updating = true;
            try
            {
                var current = players;
                for (short i = 0; i < current.Length; i++) Update(i, current[i]);
            }
            finally { updating = false; }
        }

        void Update(short index, Player p)
        {
            if (p.Sliding && (p.SlideMs <= 0 || p.SlideClock.Elapsed.TotalMilliseconds >= p.SlideMs))
            {
                p.Volume = p.SlideTo;
                p.Sliding = false;
                VolumeSlideCompleted?.Invoke(this, new PlayerEventArgs(index));
            }
            if (p.Status != enumPlayerStatus.playerstatusPlaying) return;
            double position = p.PositionMs, end = p.RangeEndMs;
            ReachCues(index, p, Math.Min(position, end));
            if (position < end) return;
            if (p.Loop && end > p.LoopFromMs)
                p.MoveTo(p.LoopFromMs + (position - end) % (end - p.LoopFromMs));
            else
            {
                p.Status = enumPlayerStatus.playerstatusStopped;
                p.BaseMs = 0;
                SoundDone?.Invoke(this, new PlayerEventArgs(index));
            }
        }

        void ReachCues(short index, Player p, double position)
        {
            double last = p.LastMs;
            p.LastMs = position;
            foreach (var cue in p.Cues.Where(c => c.Value > last && c.Value <= position).OrderBy(c => c.Value).ToList())
                CuePointReached?.Invoke(this, new CuePointReachedEventArgs(index, cue.Key, (int)Math.Round(cue.Value)));
        }
    }
}
