// Stand-in for the shared Syncfusion Windows Forms types (Syncfusion.Windows.Forms) and the one XlsIO enum
// Teatro names. Scroll-bar styling, Office looks and visual styles are renderer settings: they keep what
// they are set to and change nothing else.
using System.Drawing;

namespace Syncfusion.Windows.Forms
{
    public enum PopupCloseType { Done, Canceled, Deactivated }

    public class PopupClosedEventArgs : System.EventArgs
    {
        public PopupClosedEventArgs(PopupCloseType closeType) { PopupCloseType = closeType; }
        public PopupCloseType PopupCloseType { get; }
    }

    public class CancelMouseEventArgs : System.ComponentModel.CancelEventArgs
    {
        public CancelMouseEventArgs(System.Windows.Forms.MouseEventArgs e) { MouseEventArgs = e; }
        public System.Windows.Forms.MouseEventArgs MouseEventArgs { get; }
    }

    public enum OfficeScrollBars { Office2007, Office2016 }
    public enum Office2007ColorScheme { Silver }
    public enum Office2010ColorScheme { Silver }
    /// <summary>
    /// Syncfusion's GridVisualStyles also has further looks, such as Metro, but this stub defines
    /// only these two.
    /// </summary>
    public enum GridVisualStyles { SystemTheme, Office2007Silver }

    public class ScrollBarVisualStyle
    {
        public Color ArrowButtonBackColor { get; set; }
        public Color ArrowButtonBorderColor { get; set; }
        public Color ArrowButtonDisabledBackColor { get; set; }
        public Color ArrowButtonDisabledBorderColor { get; set; }
        public Color ArrowButtonHoverBackColor { get; set; }
        public Color ArrowButtonHoverBorderColor { get; set; }
        public Color ArrowButtonPressedBackColor { get; set; }
        public Color ArrowButtonPressedBorderColor { get; set; }
        public Color ScrollBarBackColor { get; set; }
        public Color ThumbBorderColor { get; set; }
        public Color ThumbColor { get; set; }
        public Color ThumbDisabledBorderColor { get; set; }
        public Color ThumbDisabledColor { get; set; }
        public Color ThumbHoverBorderColor { get; set; }
        public Color ThumbHoverColor { get; set; }
        public Color ThumbPressedBorderColor { get; set; }
        public Color ThumbPressedColor { get; set; }
    }

    public class ScrollerVisualStyle
    {
        public ScrollBarVisualStyle HorizontalScrollBarStyle { get; } = new ScrollBarVisualStyle();
        public ScrollBarVisualStyle VerticalScrollBarStyle { get; } = new ScrollBarVisualStyle();
    }
}

namespace Syncfusion.XlsIO
{
    /// <summary>
    /// XlsIO's ExcelVersion also lists earlier Excel file formats, but this stub defines only
    /// Excel2016.
    /// </summary>
    public enum ExcelVersion { Excel2016 }
}
