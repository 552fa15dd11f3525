// Stand-in for the waveform analyzer of the Audio Sound Editor control
// (ASE.DisplayWaveformAnalyzer in Teatro's AudioEditor form). The display is a renderer and draws
// nothing here: it keeps the display width, selection, display range, settings and graphic items
// it is given and gives them back. The analysis counts the peaks that the chosen resolution gives
// for the loaded sound and raises the WaveAnalysis* events of the editor.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace AudioSoundEditor
{
    public class WaveformAnalyzer
    {
        private sealed class GraphicItem
        {
            public enumGraphicItemType Type;
            public string Name, Description, BuddyText;
            public int Left, Right;
            public WANALYZER_VERTICAL_LINE Line;
            public WANALYZER_BUDDY_TEXT Buddy;
            public Font BuddyFont;
        }

        private readonly AudioSoundEditor editor;
        private readonly Dictionary<short, GraphicItem> items = new Dictionary<short, GraphicItem>();
        private readonly WANALYZER_GENERAL_SETTINGS general = new WANALYZER_GENERAL_SETTINGS();
        private readonly WANALYZER_RULERS_SETTINGS rulers = new WANALYZER_RULERS_SETTINGS();
        private readonly WANALYZER_SCROLLBARS_SETTINGS scrollbars = new WANALYZER_SCROLLBARS_SETTINGS();
        private readonly WANALYZER_WAVEFORM_SETTINGS wave = new WANALYZER_WAVEFORM_SETTINGS();
        private Font rulersFont;
        private short lastUniqueID;
        private bool selectionAvailable;
        private int widthInPixels, selectionBegin, selectionEnd, displayBegin, displayEnd = -1, peaks;

        internal WaveformAnalyzer(AudioSoundEditor editor) { this.editor = editor; }

        /// <summary>
        /// No window is made here, unlike the control, whose Create builds the analyzer's window
        /// inside hWndParent at these bounds. This stub ignores the parent and the position and
        /// keeps only nWidth for the pixel-to-millisecond scrolling.
        /// </summary>
        public void Create(IntPtr hWndParent, int nLeft, int nTop, int nWidth, int nHeight) { widthInPixels = nWidth; }
        public void Move(int nLeft, int nTop, int nWidth, int nHeight) { widthInPixels = nWidth; }

        public void Destroy()
        {
            items.Clear();
            peaks = 0;
        }

        public void FreeMemory() { peaks = 0; }

        public void AnalyzeFullSound()
        {
            editor.Analyze(() => peaks = (editor.FrameCount + (int)general.nResolution - 1) / Math.Max((int)general.nResolution, 1));
        }

        public void AnalyzeAbort() { editor.AnalyzeCancel(); }

        public void SettingsGeneralGet(WANALYZER_GENERAL_SETTINGS settings) { Settings.Copy(general, settings); }
        public void SettingsGeneralSet(WANALYZER_GENERAL_SETTINGS settings) { Settings.Copy(settings, general); }
        public void SettingsScrollbarsGet(WANALYZER_SCROLLBARS_SETTINGS settings) { Settings.Copy(scrollbars, settings); }
        public void SettingsScrollbarsSet(WANALYZER_SCROLLBARS_SETTINGS settings) { Settings.Copy(settings, scrollbars); }
        public void SettingsWaveGet(WANALYZER_WAVEFORM_SETTINGS settings) { Settings.Copy(wave, settings); }
        public void SettingsWaveSet(WANALYZER_WAVEFORM_SETTINGS settings) { Settings.Copy(settings, wave); }

        /// <summary>The font given back is the caller's own copy to dispose.</summary>
        public void SettingsRulersGet(WANALYZER_RULERS_SETTINGS settings, ref Font font)
        {
            Settings.Copy(rulers, settings);
            font = (Font)(rulersFont ?? SystemFonts.DefaultFont).Clone();
        }

        public void SettingsRulersSet(WANALYZER_RULERS_SETTINGS settings, Font font)
        {
            Settings.Copy(settings, rulers);
            rulersFont = font == null ? null : (Font)font.Clone();
        }

        // ---- Selection and display range (milliseconds; an end of -1 is the sound end) ------

        public void GetSelection(ref bool bSelectionAvailable, ref int nBeginPosInMs, ref int nEndPosInMs)
        {
            bSelectionAvailable = selectionAvailable;
            nBeginPosInMs = selectionBegin;
            nEndPosInMs = selectionEnd;
        }

        public void SetSelection(bool bSelectionAvailable, int nBeginPosInMs, int nEndPosInMs)
        {
            selectionAvailable = bSelectionAvailable;
            selectionBegin = nBeginPosInMs;
            selectionEnd = nEndPosInMs < 0 ? editor.GetSoundDuration() : nEndPosInMs;
        }

        public void GetDisplayRange(ref int nBeginPosInMs, ref int nEndPosInMs)
        {
            int duration = editor.GetSoundDuration();
            nBeginPosInMs = Math.Min(displayBegin, duration);
            nEndPosInMs = displayEnd < 0 || displayEnd > duration ? duration : displayEnd;
        }

        public void SetDisplayRange(int nBeginPosInMs, int nEndPosInMs)
        {
            displayBegin = Math.Max(nBeginPosInMs, 0);
            displayEnd = nEndPosInMs;
        }

        public void GetDisplayWidth(ref int nWidthInMs, ref int nWidthInPixels)
        {
            int begin = 0, end = 0;
            GetDisplayRange(ref begin, ref end);
            nWidthInMs = end - begin;
            nWidthInPixels = widthInPixels;
        }

        /// <summary>Moves the display range by a number of pixels, within the sound.</summary>
        public void Scroll(int nPixels)
        {
            int begin = 0, end = 0;
            GetDisplayRange(ref begin, ref end);
            ShowAround((begin + end) / 2 + (int)((long)nPixels * (end - begin) / Math.Max(widthInPixels, 1)), end - begin);
        }

        public void ZoomIn() { Zoom(0.5); }
        public void ZoomOut() { Zoom(2); }
        public void ZoomToFullSound() { SetDisplayRange(0, -1); }

        public void ZoomToSelection(bool bRefresh)
        {
            if (selectionAvailable && selectionBegin != selectionEnd)
                SetDisplayRange(Math.Min(selectionBegin, selectionEnd), Math.Max(selectionBegin, selectionEnd));
        }

        private void Zoom(double factor)
        {
            int begin = 0, end = 0;
            GetDisplayRange(ref begin, ref end);
            ShowAround((begin + end) / 2, Math.Max((int)((end - begin) * factor), 1));
        }

        private void ShowAround(int centre, int width)
        {
            int duration = editor.GetSoundDuration();
            width = Math.Min(width, duration);
            int begin = Math.Max(0, Math.Min(centre - width / 2, duration - width));
            SetDisplayRange(begin, begin + width);
        }

        // ---- Graphic items -------------------------------------------------------------------

        /// <summary>Adds a vertical line and returns its unique identifier (never 0).</summary>
        public short GraphicItemVerticalLineAdd(string strFriendlyName, string strDescription, int nPosInMs, WANALYZER_VERTICAL_LINE line)
        {
            do lastUniqueID = lastUniqueID == short.MaxValue ? (short)1 : (short)(lastUniqueID + 1);
            while (items.ContainsKey(lastUniqueID));
            items[lastUniqueID] = new GraphicItem
            {
                Type = enumGraphicItemType.enumGraphicItemType_VerticalLine,
                Name = strFriendlyName,
                Description = strDescription,
                Left = nPosInMs,
                Right = nPosInMs,
                Line = Settings.Copy(line, new WANALYZER_VERTICAL_LINE()),
            };
            return lastUniqueID;
        }

        public void GraphicItemBuddyTextSet(short nUniqueID, string strText, WANALYZER_BUDDY_TEXT buddy, Font font)
        {
            if (!items.TryGetValue(nUniqueID, out GraphicItem item)) return;
            item.BuddyText = strText;
            item.Buddy = Settings.Copy(buddy, new WANALYZER_BUDDY_TEXT());
            item.BuddyFont = font;
        }

        public void GraphicItemHorzPositionSet(short nUniqueID, int nLeftPosInMs, int nRightPosInMs)
        {
            if (!items.TryGetValue(nUniqueID, out GraphicItem item)) return;
            item.Left = nLeftPosInMs;
            item.Right = nRightPosInMs;
        }

        public void GraphicItemHorzPositionGet(short nUniqueID, ref int nLeftPosInMs, ref int nRightPosInMs)
        {
            if (!items.TryGetValue(nUniqueID, out GraphicItem item)) return;
            nLeftPosInMs = item.Left;
            nRightPosInMs = item.Right;
        }

        public void GraphicItemRemove(short nUniqueID) { items.Remove(nUniqueID); }

        public void GraphicItemsTypeRemove(enumGraphicItemType nType)
        {
            foreach (short id in new List<short>(items.Keys))
                if (items[id].Type == nType) items.Remove(id);
        }
    }
}
