// Stand-in for the Syncfusion Windows Forms tools library (Syncfusion.Windows.Forms.Tools): the track bar,
// the masked edit box and the tool-strip combo box Teatro's forms hold, built on the standard Windows
// Forms controls. Theme and colour settings are kept as set and change nothing else.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Syncfusion.Windows.Forms.Tools
{
    public enum ProgressBarStyles { Constant }
    public enum ProgressBarTextStyles { Percentage }
    public enum MaskedUsageMode { Numeric }
    public enum ToolStripExStyle { Metro }

    public class TrackBarVisualStyle
    {
        public bool ShowDivider { get; set; }
    }

    /// <summary>A standard track bar between the minimum and maximum it is made with.</summary>
    public class TrackBarEx : TrackBar
    {
        public enum Theme { VS2010 }

        public TrackBarEx(int minimum, int maximum) { Minimum = minimum; Maximum = maximum; TickStyle = TickStyle.None; }
        public Size BeforeTouchSize { get; set; }
        public Color ButtonColor { get; set; }
        public Color ButtonSignColor { get; set; }
        public bool CanApplyTheme { get; set; }
        public bool CanOverrideStyle { get; set; }
        public int ChannelHeight { get; set; }
        public Color HighlightedButtonColor { get; set; }
        public Color PushedButtonEndColor { get; set; }
        public bool ShowFocusRect { get; set; }
        public Size SliderSize { get; set; }
        public Theme Style { get; set; }
        public string ThemeName { get; set; }
        public TrackBarVisualStyle ThemeStyle { get; } = new TrackBarVisualStyle();
        public int TimerInterval { get; set; }
        public Color TrackBarGradientEnd { get; set; }
        public Color TrackBarGradientStart { get; set; }
    }

    public class MaskCustomValidateArgs : EventArgs
    {
        internal MaskCustomValidateArgs(char character, int index) { CurrentCharacter = character; CurrentIndex = index; }
        public char CurrentCharacter { get; }
        public int CurrentIndex { get; }
        public bool Handled { get; set; }
        public bool Accepted { get; set; } = true;
    }

    /// <summary>
    /// A masked text box ('#' a digit or blank, other characters literal). Each typed character is first
    /// offered to MaskCustomValidate with its position in the text; a handled, unaccepted one is refused.
    /// </summary>
    public class MaskedEditBox : MaskedTextBox, ISupportInitialize
    {
        public MaskedEditBox() { PromptChar = ' '; TextMaskFormat = MaskFormat.IncludePromptAndLiterals; CutCopyMaskFormat = MaskFormat.IncludePromptAndLiterals; }
        public event EventHandler<MaskCustomValidateArgs> MaskCustomValidate;
        public Size BeforeTouchSize { get; set; }
        public Color BorderColor { get; set; }
        public string ThemeName { get; set; }
        public MaskedUsageMode UsageMode { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The whole masked text: empty digit places are blanks, also at the end (the base control drops trailing ones).</summary>
        public new string Text
        {
            get
            {
                var text = new System.Text.StringBuilder(base.Text);
                for (int i = text.Length; i < Mask.Length; i++) text.Append(IsDigitPlace(i) ? ' ' : Mask[i]);
                return text.ToString();
            }
            set => base.Text = value;
        }

        bool IsDigitPlace(int index) => Mask[index] == '#' || Mask[index] == '0' || Mask[index] == '9';

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (!char.IsControl(e.KeyChar) && MaskCustomValidate != null)
            {
                int index = SelectionStart;
                while (index < Mask.Length && !IsDigitPlace(index)) index++;
                var args = new MaskCustomValidateArgs(e.KeyChar, index);
                MaskCustomValidate(this, args);
                if (args.Handled && !args.Accepted) { e.Handled = true; return; }
            }
            base.OnKeyPress(e);
        }
    }

    public class ToolStripComboBoxEx : ToolStripComboBox
    {
        public Color MetroColor { get; set; }
        public ToolStripExStyle Style { get; set; }
    }
}
