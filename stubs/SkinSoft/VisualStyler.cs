// Stand-in for the SkinSoft VisualStyler skin renderer. Nothing is drawn: the component keeps
// the settings it is given and reports whether a skin is loaded.
using System.ComponentModel;
using System.Windows.Forms;

namespace SkinSoft.VisualStyler
{
    public enum ShadowStyle { Aero }
    public enum ToolStripRenderStyle { Automatic }

    public class VisualStyler : Component, ISupportInitialize
    {
        public VisualStyler(IContainer container) { container?.Add(this); }

        /// <summary>True once a skin file is loaded, until the application skin is removed.</summary>
        public static bool SkinEnabled { get; private set; }
        public static void RemoveApplicationSkin(bool redraw) { SkinEnabled = false; }

        public void LoadVisualStyle(string fileName) { SkinEnabled = true; }
        public void Refresh() { }

        public bool SkinCommonDialogs { get; set; }
        public bool EnableAeroTransitions { get; set; }
        public bool HookVisualStyles { get; set; }
        public Form HostForm { get; set; }
        public Licensing.VisualStylerLicense License { get; set; }
        public ShadowStyle ShadowStyle { get; set; }
        public bool ShowFocusCues { get; set; }
        public bool TextShadowVisible { get; set; }
        public ToolStripRenderStyle ToolStripStyle { get; set; }
        public bool UseSystemFonts { get; set; }

        public void BeginInit() { }
        public void EndInit() { }
    }
}

namespace SkinSoft.VisualStyler.Licensing
{
    public class VisualStylerLicense { }
}
