// Stand-in for the Audio Sound Editor control (the AudioSoundEditor class that Teatro's
// AudioEditor form holds as ASE), with the members the form calls. The editing is real work on
// the loaded samples, kept in memory as floats per channel: NAudio.Core reads and writes WAV and
// AIFF and resamples on export. AAC, MP3 and Ogg Vorbis, which no served package encodes or this
// stand-in reads, answer ERR_FORMAT_NOT_SUPPORTED. A long operation runs in steps posted to the
// UI thread, so the progress dialog that its started event opens stays responsive, and raises
// its started, percentage and done events there in that order.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;
using NAudio.Utils;
using NAudio.Wave;
using NAudio.Wave.SampleProviders;

namespace AudioSoundEditor
{
    public class AudioSoundEditor : Control
    {
        public event EventHandler SoundLoadingStarted, SoundExportStarted, WaveAnalysisStart, SoundClosed;
        public event EventHandler<SoundLoadingPercEventArgs> SoundLoadingPerc;
        public event EventHandler<SoundLoadingDoneEventArgs> SoundLoadingDone;
        public event EventHandler<SoundEditStartedEventArgs> SoundEditStarted;
        public event EventHandler<SoundEditPercEventArgs> SoundEditPerc;
        public event EventHandler<SoundEditDoneEventArgs> SoundEditDone;
        public event EventHandler<SoundExportPercEventArgs> SoundExportPerc;
        public event EventHandler<SoundExportDoneEventArgs> SoundExportDone;
        public event EventHandler<WaveAnalysisPercEventArgs> WaveAnalysisPerc;
        public event EventHandler<WaveAnalysisDoneEventArgs> WaveAnalysisDone;
#pragma warning disable 67 // raised by mouse input on a drawn waveform, which this stand-in does not draw
        public event EventHandler<WaveAnalyzerMouseNotificationEventArgs> WaveAnalyzerMouseNotification;
        public event EventHandler<WaveAnalyzerLineEventArgs> WaveAnalyzerLineMoveBegin, WaveAnalyzerLineMoveEnd;
        public event EventHandler<WaveAnalyzerLineMovingEventArgs> WaveAnalyzerLineMoving;
        public event EventHandler<WaveAnalyzerSelectionChangeEventArgs> WaveAnalyzerSelectionChange;
#pragma warning restore 67

        private float[][] samples, undoSamples;   // [channel][frame]
        private int sampleRate, bitsPerSample, insertPosInMs;
        private bool isFloat, undoEnabled, cancelRequested;
        private enumFileTypes fileType;
        private enumLoadingModes loadingMode;
        private string tempFile;

        public AudioSoundEditor()
        {
            DisplayWaveformAnalyzer = new WaveformAnalyzer(this);
            Effects = new EffectsManager(this);
        }

        public WaveformAnalyzer DisplayWaveformAnalyzer { get; }
        public EffectsManager Effects { get; }
        public EncodeFormatsManager EncodeFormats { get; } = new EncodeFormatsManager();

        /// <summary>The editor needs no set-up beyond its constructor.</summary>
        public ErrReturnCodes InitEditor() { return ErrReturnCodes.ERR_NONE; }

        public string GetControlVersion() { return GetType().Assembly.GetName().Version.ToString(); }

        /// <summary>The samples are always kept in memory, whatever the mode.</summary>
        public void SetStoreMode(enumStoreModes nMode) { }

        public void SetLoadingMode(enumLoadingModes nMode) { loadingMode = nMode; }

        public void SetInsertPos(int nPosInMs) { insertPosInMs = nPosInMs; }

        internal int FrameCount { get { return samples == null ? 0 : samples[0].Length; } }

        public int GetSoundDuration() { return samples == null ? 0 : (int)(FrameCount * 1000L / sampleRate); }

        public enumFileTypes GetFileType() { return samples == null ? 0 : fileType; }

        public string GetFileInfo(enumEditorSoundInfo nInfo)
        {
            if (samples == null) return "";
            switch (nInfo)
            {
                case enumEditorSoundInfo.esiBitsPerSample: return bitsPerSample.ToString();
                case enumEditorSoundInfo.esiFileChannels: return samples.Length.ToString();
                default: return sampleRate.ToString();
            }
        }

        /// <summary>The edited sound as a WAV file, rewritten after each load and edit; "" while none is loaded.</summary>
        public string GetTempFilePathname() { return samples != null && File.Exists(tempFile) ? tempFile : ""; }

        public void CloseSound()
        {
            bool loaded = samples != null;
            samples = undoSamples = null;
            if (tempFile != null) File.Delete(tempFile);
            if (loaded) SoundClosed?.Invoke(this, EventArgs.Empty);
        }

        protected override void Dispose(bool disposing)
        {
            if (tempFile != null) File.Delete(tempFile);
            base.Dispose(disposing);
        }

        public void LoadSoundCancel() { cancelRequested = true; }
        public void EditSoundCancel() { cancelRequested = true; }
        public void ExportSoundCancel() { cancelRequested = true; }
        internal void AnalyzeCancel() { cancelRequested = true; }

        // ---- Loading ------------------------------------------------------------------------

        public ErrReturnCodes LoadSound(string strPathname)
        {
            var tag = new byte[4];
            try
            {
                using (FileStream file = File.OpenRead(strPathname)) file.Read(tag, 0, 4);
                switch (Encoding.ASCII.GetString(tag))
                {
                    case "RIFF": case "RF64": return Load(new WaveFileReader(strPathname), enumFileTypes.soundfile_Wav);
                    case "FORM": return Load(new AiffFileReader(strPathname), enumFileTypes.soundfile_Aif);
                    default: return ErrReturnCodes.ERR_FORMAT_NOT_SUPPORTED;
                }
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is FormatException)
            {
                return ErrReturnCodes.ERR_CANNOT_OPEN_FILE;
            }
        }

        /// <summary>The clipboard holds sound as a WAV stream (CopyRangeToClipboard puts it there).</summary>
        public bool IsSoundAvailableInClipboard() { return Clipboard.ContainsAudio(); }

        public ErrReturnCodes LoadSoundFromClipboard()
        {
            if (!Clipboard.ContainsAudio()) return ErrReturnCodes.ERR_CLIPBOARD_EMPTY;
            var wav = new MemoryStream();
            Clipboard.GetAudioStream().CopyTo(wav);
            wav.Position = 0;
            try { return Load(new WaveFileReader(wav), enumFileTypes.soundfile_Wav); }
            catch (FormatException) { return ErrReturnCodes.ERR_FORMAT_NOT_SUPPORTED; }
        }

        private ErrReturnCodes Load(WaveStream reader, enumFileTypes type)
        {
            ISampleProvider source;
            try { source = reader.ToSampleProvider(); }
            catch (ArgumentException) { reader.Dispose(); return ErrReturnCodes.ERR_FORMAT_NOT_SUPPORTED; }
            RunJob(() => SoundLoadingStarted?.Invoke(this, EventArgs.Empty), LoadSteps(reader, source, type),
                p => SoundLoadingPerc?.Invoke(this, new SoundLoadingPercEventArgs { nPercentage = p }),
                r => SoundLoadingDone?.Invoke(this, new SoundLoadingDoneEventArgs { bResult = r == ErrReturnCodes.ERR_NONE }));
            return ErrReturnCodes.ERR_NONE;
        }

        private IEnumerable<int> LoadSteps(WaveStream reader, ISampleProvider source, enumFileTypes type)
        {
            WaveFormat format = reader.WaveFormat;
            int channels = format.Channels, frames = (int)(reader.Length / format.BlockAlign), frame = 0, read;
            float[][] data = NewSound(channels, frames);
            var buffer = new float[channels * Math.Max(frames / 20, 4096)];
            using (reader)
                while (frame < frames && (read = source.Read(buffer, 0, buffer.Length)) > 0)
                {
                    int count = Math.Min(read / channels, frames - frame);
                    for (int i = 0; i < count * channels; i++) data[i % channels][frame + i / channels] = buffer[i];
                    frame += count;
                    yield return (int)(frame * 90L / frames);
                }
            if (loadingMode == enumLoadingModes.LOAD_MODE_INSERT && samples != null)
            {
                Commit(Splice(samples, Frame(insertPosInMs), 0, Convert(data, format.SampleRate, sampleRate, samples.Length)));
            }
            else
            {
                samples = data;
                undoSamples = null;
                sampleRate = format.SampleRate;
                bitsPerSample = format.BitsPerSample;
                isFloat = format.Encoding == WaveFormatEncoding.IeeeFloat;
                fileType = type;
            }
            WriteTempFile();
            yield return 100;
        }

        // ---- Editing ------------------------------------------------------------------------

        public void UndoEnable(bool bEnable)
        {
            undoEnabled = bEnable;
            if (!bEnable) undoSamples = null;
        }

        public bool UndoIsAvailable() { return samples != null && undoSamples != null; }

        /// <summary>Swaps the sound with the state kept before the last edit, so a second call redoes it.</summary>
        public ErrReturnCodes UndoApply()
        {
            return UndoIsAvailable() ? Edit(() => undoSamples) : ErrReturnCodes.ERR_NO_SOUND_LOADED;
        }

        public ErrReturnCodes CopyRangeToClipboard(int nStartPosInMs, int nEndPosInMs)
        {
            if (samples == null) return ErrReturnCodes.ERR_NO_SOUND_LOADED;
            int start = Frame(nStartPosInMs), end = Frame(nEndPosInMs);
            var wav = new MemoryStream();
            using (var writer = new WaveFileWriter(new IgnoreDisposeStream(wav), WaveFormat.CreateIeeeFloatWaveFormat(sampleRate, samples.Length)))
                foreach (int step in WriteSteps(Slice(samples, Math.Min(start, end), Math.Max(start, end)), writer.WriteSamples, false)) { }
            Clipboard.SetAudio(wav.ToArray());
            return ErrReturnCodes.ERR_NONE;
        }

        public ErrReturnCodes DeleteRange(int nStartPosInMs, int nEndPosInMs)
        {
            return EditRange(nStartPosInMs, nEndPosInMs, (start, end) => Splice(samples, start, end - start, null));
        }

        public ErrReturnCodes ReduceToRange(int nStartPosInMs, int nEndPosInMs)
        {
            return EditRange(nStartPosInMs, nEndPosInMs, (start, end) => Slice(samples, start, end));
        }

        public ErrReturnCodes InsertSilence(int nPosInMs, int nDurationInMs)
        {
            return Edit(() => Splice(samples, Frame(nPosInMs), 0, NewSound(samples.Length, (int)(Math.Max(nDurationInMs, 0) * (long)sampleRate / 1000))));
        }

        /// <summary>Runs change on a copy of the sound with the frame range of the given milliseconds (end -1: sound end).</summary>
        internal ErrReturnCodes Process(int nStartPosInMs, int nEndPosInMs, Action<float[][], int, int> change)
        {
            return EditRange(nStartPosInMs, nEndPosInMs, (start, end) =>
            {
                float[][] copy = Slice(samples, 0, FrameCount);
                change(copy, start, end);
                return copy;
            });
        }

        private ErrReturnCodes EditRange(int nStartPosInMs, int nEndPosInMs, Func<int, int, float[][]> produce)
        {
            return Edit(() =>
            {
                int start = Frame(nStartPosInMs), end = Frame(nEndPosInMs);
                return produce(Math.Min(start, end), Math.Max(start, end));
            });
        }

        private ErrReturnCodes Edit(Func<float[][]> produce)
        {
            if (samples == null) return ErrReturnCodes.ERR_NO_SOUND_LOADED;
            RunJob(() => SoundEditStarted?.Invoke(this, new SoundEditStartedEventArgs()), EditSteps(produce),
                p => SoundEditPerc?.Invoke(this, new SoundEditPercEventArgs { nPercentage = p }),
                r => SoundEditDone?.Invoke(this, new SoundEditDoneEventArgs { bResult = r == ErrReturnCodes.ERR_NONE }));
            return ErrReturnCodes.ERR_NONE;
        }

        private IEnumerable<int> EditSteps(Func<float[][]> produce)
        {
            float[][] result = produce();
            yield return 50;
            Commit(result);
            WriteTempFile();
            yield return 100;
        }

        private void Commit(float[][] result)
        {
            undoSamples = undoEnabled ? samples : null;
            samples = result;
        }

        /// <summary>Runs the waveform analysis as an operation of its own: analyze returns the peaks found.</summary>
        internal void Analyze(Func<int> analyze)
        {
            int peaks = 0;
            RunJob(() => WaveAnalysisStart?.Invoke(this, EventArgs.Empty), OneStep(() => peaks = analyze()),
                p => WaveAnalysisPerc?.Invoke(this, new WaveAnalysisPercEventArgs { nPercentage = p }),
                r => WaveAnalysisDone?.Invoke(this, new WaveAnalysisDoneEventArgs { nTotalPeaksDetected = r == ErrReturnCodes.ERR_NONE ? peaks : 0 }));
        }

        private static IEnumerable<int> OneStep(Action action)
        {
            action();
            yield return 100;
        }

        // ---- Export -------------------------------------------------------------------------

        /// <summary>
        /// Writes the range (end -1: sound end) in the format EncodeFormats names, converted to the
        /// given rate and channel count; nOptions is 0 at every call. The result comes with
        /// SoundExportDone; the return value is the same code when it is known at once.
        /// </summary>
        public ErrReturnCodes ExportToFile(int nSampleRate, short nChannels, int nOptions, int nStartPosInMs, int nEndPosInMs, string strOutputPathname)
        {
            WaveFormat format = ExportFormat(nSampleRate, Math.Max((int)nChannels, 1));
            ErrReturnCodes check = samples == null ? ErrReturnCodes.ERR_NO_SOUND_LOADED
                : format == null || nSampleRate <= 0 ? ErrReturnCodes.ERR_FORMAT_NOT_SUPPORTED : ErrReturnCodes.ERR_NONE;
            RunJob(() => SoundExportStarted?.Invoke(this, EventArgs.Empty), ExportSteps(check, format, nStartPosInMs, nEndPosInMs, strOutputPathname),
                p => SoundExportPerc?.Invoke(this, new SoundExportPercEventArgs { nPercentage = p }),
                r => SoundExportDone?.Invoke(this, new SoundExportDoneEventArgs { nResult = r }));
            return check;
        }

        private WaveFormat ExportFormat(int rate, int channels)
        {
            switch (EncodeFormats.FormatToUse)
            {
                case enumEncodingFormats.efWav:
                    return SoundFormat(rate, channels, EncodeFormats.WAV.EncodeMode == enumWavEncodeModes.e24Bit ? 24 : 16,
                        EncodeFormats.WAV.EncodeMode == enumWavEncodeModes.e32Bit);
                case enumEncodingFormats.efAiff:   // AIFF holds fixed point only
                    return EncodeFormats.AIFF.EncodeMode == enumAIFFEncodeModes.aiffem32bitsFloatingPoint ? null
                        : SoundFormat(rate, channels, EncodeFormats.AIFF.EncodeMode == enumAIFFEncodeModes.aiffem24bitsFixedPoint ? 24 : 16, false);
                default:
                    return null;
            }
        }

        private IEnumerable<int> ExportSteps(ErrReturnCodes check, WaveFormat format, int nStartPosInMs, int nEndPosInMs, string path)
        {
            if (check != ErrReturnCodes.ERR_NONE) throw new EditorException(check);
            int start = Frame(nStartPosInMs), end = Frame(nEndPosInMs);
            float[][] data = Convert(Slice(samples, Math.Min(start, end), Math.Max(start, end)), sampleRate, format.SampleRate, format.Channels);
            yield return 10;
            Stream file;
            Action<float[], int, int> write;
            if (EncodeFormats.FormatToUse == enumEncodingFormats.efAiff)
            {
                var aiff = new AiffFileWriter(path, format);
                file = aiff;
                write = aiff.WriteSamples;
            }
            else
            {
                var wav = new WaveFileWriter(path, format);
                file = wav;
                write = wav.WriteSamples;
            }
            using (file)
                foreach (int step in WriteSteps(data, write, format.Encoding != WaveFormatEncoding.IeeeFloat))
                    yield return 10 + step * 90 / 100;
        }

        // ---- Sample helpers -----------------------------------------------------------------

        /// <summary>Frame index of a position in milliseconds; -1 (or past the end) is the sound end.</summary>
        internal int Frame(int nPosInMs)
        {
            return nPosInMs < 0 ? FrameCount : (int)Math.Min(nPosInMs * (long)sampleRate / 1000, FrameCount);
        }

        private static float[][] NewSound(int channels, int frames)
        {
            var data = new float[channels][];
            for (int c = 0; c < channels; c++) data[c] = new float[frames];
            return data;
        }

        private static float[][] Slice(float[][] data, int start, int end)
        {
            float[][] part = NewSound(data.Length, end - start);
            for (int c = 0; c < data.Length; c++) Array.Copy(data[c], start, part[c], 0, end - start);
            return part;
        }

        /// <summary>A new sound: data with removeCount frames at the position taken out and insert (or nothing) put in.</summary>
        private static float[][] Splice(float[][] data, int at, int removeCount, float[][] insert)
        {
            int inserted = insert == null ? 0 : insert[0].Length, frames = data[0].Length;
            float[][] result = NewSound(data.Length, frames - removeCount + inserted);
            for (int c = 0; c < data.Length; c++)
            {
                Array.Copy(data[c], 0, result[c], 0, at);
                if (insert != null) Array.Copy(insert[c], 0, result[c], at, inserted);
                Array.Copy(data[c], at + removeCount, result[c], at + inserted, frames - at - removeCount);
            }
            return result;
        }

        /// <summary>The sound with the given channel count (mono: the mean of all) and sample rate (NAudio's WDL resampler).</summary>
        private static float[][] Convert(float[][] data, int fromRate, int toRate, int toChannels)
        {
            int frames = data[0].Length;
            var mixed = new float[toChannels][];
            for (int c = 0; c < toChannels; c++) mixed[c] = data[Math.Min(c, data.Length - 1)];
            if (toChannels == 1 && data.Length > 1)
            {
                mixed[0] = new float[frames];
                foreach (float[] channel in data)
                    for (int i = 0; i < frames; i++) mixed[0][i] += channel[i] / data.Length;
            }
            if (fromRate == toRate) return mixed;
            var resampler = new WdlResamplingSampleProvider(new SoundProvider(mixed, fromRate), toRate);
            var result = new List<float>[toChannels];
            for (int c = 0; c < toChannels; c++) result[c] = new List<float>((int)(frames * (long)toRate / fromRate) + 1);
            var buffer = new float[toChannels * 8192];
            int read;
            while ((read = resampler.Read(buffer, 0, buffer.Length)) > 0)
                for (int i = 0; i < read; i++) result[i % toChannels].Add(buffer[i]);
            return Array.ConvertAll(result, list => list.ToArray());
        }

        private static WaveFormat SoundFormat(int rate, int channels, int bits, bool ieeeFloat)
        {
            return ieeeFloat ? WaveFormat.CreateIeeeFloatWaveFormat(rate, channels) : new WaveFormat(rate, bits, channels);
        }

        /// <summary>Writes the sound interleaved in blocks, yielding the percentage written; fixed point is clipped to full scale.</summary>
        private static IEnumerable<int> WriteSteps(float[][] data, Action<float[], int, int> write, bool clip)
        {
            int channels = data.Length, frames = data[0].Length, block = Math.Max(frames / 20, 4096);
            var buffer = new float[channels * block];
            for (int frame = 0; frame < frames; frame += block)
            {
                int count = Math.Min(block, frames - frame) * channels;
                for (int i = 0; i < count; i++)
                {
                    float value = data[i % channels][frame + i / channels];
                    buffer[i] = clip ? Math.Max(-1f, Math.Min(1f, value)) : value;
                }
                write(buffer, 0, count);
                yield return (int)((frame + count / channels) * 100L / frames);
            }
        }

        private void WriteTempFile()
        {
            if (tempFile == null) tempFile = Path.Combine(Path.GetTempPath(), "AudioSoundEditor-" + Guid.NewGuid().ToString("N") + ".wav");
            using (var writer = new WaveFileWriter(tempFile, SoundFormat(sampleRate, samples.Length, bitsPerSample == 24 ? 24 : 16, isFloat)))
                foreach (int step in WriteSteps(samples, writer.WriteSamples, !isFloat)) { }
        }

        /// <summary>Serves the kept sound interleaved to NAudio's sample pipeline.</summary>
        private sealed class SoundProvider : ISampleProvider
        {
            private readonly float[][] data;
            private int position;

            public SoundProvider(float[][] data, int rate)
            {
                this.data = data;
                WaveFormat = WaveFormat.CreateIeeeFloatWaveFormat(rate, data.Length);
            }

            public WaveFormat WaveFormat { get; }

            public int Read(float[] buffer, int offset, int count)
            {
                int channels = data.Length, frames = Math.Min(count / channels, data[0].Length - position);
                for (int i = 0; i < frames * channels; i++) buffer[offset + i] = data[i % channels][position + i / channels];
                position += frames;
                return frames * channels;
            }
        }

        // ---- Running operations -------------------------------------------------------------

        private sealed class EditorException : Exception
        {
            public readonly ErrReturnCodes Code;
            public EditorException(ErrReturnCodes code) { Code = code; }
        }

        /// <summary>
        /// Raises started once the caller has returned (posted to the UI thread, so the caller's code
        /// after the call runs first), then runs work one step at a time (each step posted, so a
        /// modal dialog opened by started keeps running them), raises the percentage each step
        /// yields and at the end done with the result. A cancel request stops it before the next step.
        /// </summary>
        internal void RunJob(Action started, IEnumerable<int> work, Action<int> percentage, Action<ErrReturnCodes> done)
        {
            cancelRequested = false;
            IEnumerator<int> steps = work.GetEnumerator();
            Action step = null;
            step = () =>
            {
                ErrReturnCodes result = cancelRequested ? ErrReturnCodes.ERR_OPERATION_CANCELLED : ErrReturnCodes.ERR_NONE;
                bool more = false;
                try
                {
                    more = result == ErrReturnCodes.ERR_NONE && steps.MoveNext();
                }
                catch (EditorException ex) { result = ex.Code; }
                catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException || ex is FormatException || ex is ArgumentException)
                {
                    result = ErrReturnCodes.ERR_CANNOT_WRITE_FILE;
                }
                if (more)
                {
                    percentage(steps.Current);
                    if (IsHandleCreated) BeginInvoke(step); else step();
                    return;
                }
                steps.Dispose();
                done(result);
            };
            if (IsHandleCreated)
                BeginInvoke((Action)(() =>
                {
                    BeginInvoke(step);
                    started();
                }));
            else
            {
                started();
                step();
            }
        }
    }
}
