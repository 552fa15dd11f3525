// Stand-in for the effects of the Audio Sound Editor control (ASE.Effects in Teatro's AudioEditor
// form): volume change, normalisation and DC-offset removal, worked on the loaded samples as
// edits of the editor (with undo and the SoundEdit* events).
using System;

namespace AudioSoundEditor
{
    public class EffectsManager
    {
        private readonly AudioSoundEditor editor;

        internal EffectsManager(AudioSoundEditor editor) { this.editor = editor; }

        /// <summary>Scales the channels set in the mask by fLevel: decibels on SCALE_LOG, else percent.</summary>
        public ErrReturnCodes VolumeFlatLevelApply(int nStartPosInMs, int nEndPosInMs, enumChannelMasks nChannelsMask, float fLevel, enumVolumeScales nScale)
        {
            float gain = nScale == enumVolumeScales.SCALE_LOG ? (float)Math.Pow(10, fLevel / 20) : fLevel / 100f;
            return editor.Process(nStartPosInMs, nEndPosInMs, (data, start, end) =>
            {
                for (int c = 0; c < data.Length; c++)
                    if (((int)nChannelsMask >> c & 1) != 0)
                        for (int i = start; i < end; i++) data[c][i] *= gain;
            });
        }

        /// <summary>Raises the range so its highest peak reaches full scale.</summary>
        public ErrReturnCodes NormalizationSimpleApply(int nStartPosInMs, int nEndPosInMs)
        {
            return editor.Process(nStartPosInMs, nEndPosInMs, (data, start, end) =>
            {
                float peak = 0;
                foreach (float[] channel in data)
                    for (int i = start; i < end; i++) peak = Math.Max(peak, Math.Abs(channel[i]));
                if (peak == 0) return;
                foreach (float[] channel in data)
                    for (int i = start; i < end; i++) channel[i] /= peak;
            });
        }

        /// <summary>Takes each channel's mean value out of the whole sound.</summary>
        public ErrReturnCodes DcOffsetRemovalApply()
        {
            return editor.Process(0, -1, (data, start, end) =>
            {
                foreach (float[] channel in data)
                {
                    double sum = 0;
                    for (int i = start; i < end; i++) sum += channel[i];
                    float mean = end > start ? (float)(sum / (end - start)) : 0;
                    for (int i = start; i < end; i++) channel[i] -= mean;
                }
            });
        }
    }
}
