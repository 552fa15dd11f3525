// Stand-in for ComponentOne's C1SizerLight: a form set to auto-resize has its controls' bounds
// scaled in proportion with its client size.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace C1.Win.C1Sizer
{
    public class C1SizerLight : Component, ISupportInitialize
    {
        private readonly Dictionary<Form, Size> baseSizes = new Dictionary<Form, Size>();
        private readonly Dictionary<Control, Rectangle> baseBounds = new Dictionary<Control, Rectangle>();
        private bool initializing;

        public C1SizerLight(IContainer container) { container?.Add(this); }

        public void BeginInit() { initializing = true; }

        public void EndInit()
        {
            initializing = false;
            foreach (Form form in baseSizes.Keys.ToList()) Remember(form);
        }

        /// <summary>The layout at this call (or at EndInit, inside the designer's init) is the one scaled.</summary>
        public void SetAutoResize(Form form, bool autoResize)
        {
            form.Resize -= FormResize;
            baseSizes.Remove(form);
            if (!autoResize) return;
            baseSizes[form] = Size.Empty;
            form.Resize += FormResize;
            if (!initializing) Remember(form);
        }

        private void Remember(Form form)
        {
            baseSizes[form] = form.ClientSize;
            RememberControls(form);
        }

        private void RememberControls(Control parent)
        {
            foreach (Control c in parent.Controls)
            {
                baseBounds[c] = c.Bounds;
                RememberControls(c);
            }
        }

        private void FormResize(object sender, EventArgs e)
        {
            var form = (Form)sender;
            Size original = baseSizes[form], now = form.ClientSize;
            if (original.Width == 0 || original.Height == 0 || now.Width == 0 || now.Height == 0) return;
            form.SuspendLayout();
            ScaleControls(form, (double)now.Width / original.Width, (double)now.Height / original.Height);
            form.ResumeLayout();
        }

        private void ScaleControls(Control parent, double x, double y)
        {
            foreach (Control c in parent.Controls)
            {
                if (!baseBounds.TryGetValue(c, out Rectangle r)) baseBounds[c] = r = c.Bounds;
                // Only bounds are scaled in this stub, whereas ComponentOne's C1SizerLight by
                // default also scales the controls' fonts with the form.
                c.SetBounds((int)Math.Round(r.X * x), (int)Math.Round(r.Y * y), (int)Math.Round(r.Width * x), (int)Math.Round(r.Height * y));
                ScaleControls(c, x, y);
            }
        }
    }
}
