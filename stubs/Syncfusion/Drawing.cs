// Stand-in for the Syncfusion drawing library (Syncfusion.Drawing): a cell background brush and the
// memory-font registration Teatro calls. Written from Teatro's call sites.
using System;
using System.Drawing;
using System.Drawing.Text;

namespace Syncfusion.Drawing
{
    public enum GradientStyle { Vertical, Horizontal }

    /// <summary>A solid colour or a two-colour gradient; the grid paints it as the cell background.</summary>
    public class BrushInfo
    {
        public BrushInfo(Color color) { BackColor = color; ForeColor = color; }
        public BrushInfo(GradientStyle style, Color backColor, Color foreColor)
        {
            GradientStyle = style; BackColor = backColor; ForeColor = foreColor; IsGradient = true;
        }
        public Color BackColor { get; }
        public Color ForeColor { get; }
        public GradientStyle GradientStyle { get; }
        internal bool IsGradient { get; }

        internal void Fill(Graphics g, Rectangle bounds)
        {
            if (bounds.Width <= 0 || bounds.Height <= 0) return;
            if (!IsGradient) { using (var brush = new SolidBrush(BackColor)) g.FillRectangle(brush, bounds); return; }
            var mode = GradientStyle == GradientStyle.Vertical ? System.Drawing.Drawing2D.LinearGradientMode.Vertical : System.Drawing.Drawing2D.LinearGradientMode.Horizontal;
            using (var brush = new System.Drawing.Drawing2D.LinearGradientBrush(bounds, BackColor, ForeColor, mode)) g.FillRectangle(brush, bounds);
        }
    }

    public static class FontUtil
    {
        /// <summary>Fonts handed in from memory; their families can be used by name afterwards.</summary>
        public static readonly PrivateFontCollection MemoryFonts = new PrivateFontCollection();

        public static void AddMemoryFont(IntPtr memory, int length) => MemoryFonts.AddMemoryFont(memory, length);
    }
}
