// Stand-in for the Syncfusion Windows Forms grid library (Syncfusion.Windows.Forms.Grid): cell styles,
// ranges, borders, base styles and the designer's cell, width and height entries. Written from Teatro's
// call sites; a style keeps only the values set on it and takes the rest from its row, column, table and
// base styles.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Drawing;
using Syncfusion.Drawing;

namespace Syncfusion.Windows.Forms.Grid
{
    /// <summary>
    /// Cell styles held as dictionaries of only the values set on them, with each sub-info (font,
    /// borders and so on) writing keys under its own prefix into its owner; reads fall back through
    /// the grid's parent styles and then a chain of named base styles, and each write through Set
    /// tells the grid which cell changed.
    /// </summary>
    public enum GridHorizontalAlignment { Left, Center, Right }
    public enum GridVerticalAlignment { Top, Middle, Bottom }
    public enum GridBorderStyle { None, Solid, Flat, DashDotDot }
    public enum GridBorderWeight { Thin }
    public enum GridShowButtons { Show, ShowCurrentRow, Hide }
    public enum GridDropDownStyle { Exclusive, Editable }
    public enum GridCellAppearance { Flat }
    public enum GridMergeCellDirection { None }

    /// <summary>Names of the cell types a style's CellType takes.</summary>
    public static class GridCellTypeName
    {
        public const string Static = "Static";
        public const string PushButton = "PushButton";
        public const string ComboBox = "ComboBox";
        public const string TextBox = "TextBox";
        public const string ProgressBar = "ProgressBar";
    }

    public class GridBorder
    {
        public GridBorder(GridBorderStyle style) : this(style, Color.Black) { }
        public GridBorder(GridBorderStyle style, Color color) : this(style, color, GridBorderWeight.Thin) { }
        public GridBorder(GridBorderStyle style, Color color, GridBorderWeight weight) { Style = style; Color = color; Weight = weight; }
        public GridBorderStyle Style { get; }
        public Color Color { get; }
        public GridBorderWeight Weight { get; }
    }

    /// <summary>A cell, a block of cells, or whole rows (Right is open) as the program names them.</summary>
    public class GridRangeInfo
    {
        internal const int Open = int.MaxValue;
        GridRangeInfo(int top, int left, int bottom, int right) { Top = top; Left = left; Bottom = bottom; Right = right; }
        public int Top { get; }
        public int Left { get; }
        public int Bottom { get; }
        public int Right { get; }
        public static GridRangeInfo Cells(int top, int left, int bottom, int right) =>
            new GridRangeInfo(Math.Min(top, bottom), Math.Min(left, right), Math.Max(top, bottom), Math.Max(left, right));
        public static GridRangeInfo Cell(int row, int col) => new GridRangeInfo(row, col, row, col);
        /// <summary>
        /// Whole rows here are an ordinary cell range from column 0 to int.MaxValue, and whole
        /// columns likewise span rows 0 to int.MaxValue, whereas Syncfusion gives such ranges their
        /// own Rows or Cols range type.
        /// </summary>
        public static GridRangeInfo Row(int row) => new GridRangeInfo(row, 0, row, Open);
        internal static GridRangeInfo Cols(int left, int right) => new GridRangeInfo(0, left, Open, right);
        internal bool Contains(int row, int col) => row >= Top && row <= Bottom && col >= Left && col <= Right;
    }

    /// <summary>A group of a style's values (font, borders ...) stored in the style under a prefix.</summary>
    public abstract class GridStyleSubInfo
    {
        readonly GridStyleInfo owner;
        readonly string prefix;
        internal GridStyleSubInfo(GridStyleInfo owner, string prefix) { this.owner = owner ?? new GridStyleInfo(); this.prefix = prefix + "."; }
        internal T Get<T>(string name, T fallback) => owner.Get(prefix + name, fallback);
        internal void Set(string name, object value) => owner.Set(prefix + name, value);
        internal void CopyTo(GridStyleInfo target)
        {
            foreach (var pair in owner.Values)
                if (pair.Key.StartsWith(prefix, StringComparison.Ordinal)) target.Set(pair.Key, pair.Value);
        }
    }

    public class GridFontInfo : GridStyleSubInfo
    {
        internal GridFontInfo(GridStyleInfo owner) : base(owner, "Font") { }
        public string Facename { get => Get("Facename", "Microsoft Sans Serif"); set => Set("Facename", value); }
        public float Size { get => Get("Size", 8.25f); set => Set("Size", value); }
        public bool Bold { get => Get("Bold", false); set => Set("Bold", value); }
        public bool Italic { get => Get("Italic", false); set => Set("Italic", value); }
        public bool Underline { get => Get("Underline", false); set => Set("Underline", value); }
        public bool Strikeout { get => Get("Strikeout", false); set => Set("Strikeout", value); }
        public GraphicsUnit Unit { get => Get("Unit", GraphicsUnit.Point); set => Set("Unit", value); }
        public FontStyle FontStyle
        {
            get => (Bold ? FontStyle.Bold : 0) | (Italic ? FontStyle.Italic : 0) | (Underline ? FontStyle.Underline : 0) | (Strikeout ? FontStyle.Strikeout : 0);
            set { Bold = (value & FontStyle.Bold) != 0; Italic = (value & FontStyle.Italic) != 0; Underline = (value & FontStyle.Underline) != 0; Strikeout = (value & FontStyle.Strikeout) != 0; }
        }
        internal Font ToFont()
        {
            try { return new Font(Facename, Size > 0 ? Size : 8.25f, FontStyle, Unit); }
            catch (ArgumentException) { return new Font(FontFamily.GenericSansSerif, Size > 0 ? Size : 8.25f, FontStyle, Unit); }
        }
    }

    public class GridBordersInfo : GridStyleSubInfo
    {
        internal GridBordersInfo(GridStyleInfo owner) : base(owner, "Borders") { }
        public GridBorder Left { get => Get<GridBorder>("Left", null); set => Set("Left", value); }
        public GridBorder Top { get => Get<GridBorder>("Top", null); set => Set("Top", value); }
        public GridBorder Right { get => Get<GridBorder>("Right", null); set => Set("Right", value); }
        public GridBorder Bottom { get => Get<GridBorder>("Bottom", null); set => Set("Bottom", value); }
    }

    public class GridCheckBoxCellInfo : GridStyleSubInfo
    {
        internal GridCheckBoxCellInfo(GridStyleInfo owner) : base(owner, "CheckBox") { }
        public string CheckedValue { get => Get("CheckedValue", "True"); set => Set("CheckedValue", value); }
        public string UncheckedValue { get => Get("UncheckedValue", "False"); set => Set("UncheckedValue", value); }
        public bool FlatLook { get => Get("FlatLook", false); set => Set("FlatLook", value); }
    }

    public class GridMarginsInfo : GridStyleSubInfo
    {
        internal GridMarginsInfo(GridStyleInfo owner) : base(owner, "TextMargins") { }
        public int Top { get => Get("Top", 0); set => Set("Top", value); }
    }

    public class GridCommentTipInfo : GridStyleSubInfo
    {
        internal GridCommentTipInfo(GridStyleInfo owner) : base(owner, "CommentTip") { }
        public Color CommentIndicatorColor { get => Get("CommentIndicatorColor", Color.Red); set => Set("CommentIndicatorColor", value); }
    }

    public class GridMaskEditInfo : GridStyleSubInfo
    {
        internal GridMaskEditInfo(GridStyleInfo owner) : base(owner, "MaskEdit") { }
        public string Mask { get => Get("Mask", ""); set => Set("Mask", value); }
    }

    public class GridProgressBarInfo : GridStyleSubInfo
    {
        public GridProgressBarInfo() : base(null, "ProgressBar") { }
        internal GridProgressBarInfo(GridStyleInfo owner) : base(owner, "ProgressBar") { }
        public int ProgressValue { get => Get("ProgressValue", 0); set => Set("ProgressValue", value); }
        public int Minimum { get => Get("Minimum", 0); set => Set("Minimum", value); }
        public int Maximum { get => Get("Maximum", 100); set => Set("Maximum", value); }
        public int BackgroundStyle { get => Get("BackgroundStyle", 0); set => Set("BackgroundStyle", value); }
        public bool BackSegments { get => Get("BackSegments", false); set => Set("BackSegments", value); }
        public bool ForeSegments { get => Get("ForeSegments", false); set => Set("ForeSegments", value); }
        public Color FontColor { get => Get("FontColor", Color.Black); set => Set("FontColor", value); }
        public Color ForeColor { get => Get("ForeColor", SystemColors.Highlight); set => Set("ForeColor", value); }
        public Tools.ProgressBarStyles ProgressStyle { get => Get("ProgressStyle", Tools.ProgressBarStyles.Constant); set => Set("ProgressStyle", value); }
        public bool TextVisible { get => Get("TextVisible", true); set => Set("TextVisible", value); }
        public Tools.ProgressBarTextStyles TextStyle { get => Get("TextStyle", Tools.ProgressBarTextStyles.Percentage); set => Set("TextStyle", value); }
        public bool TextShadow { get => Get("TextShadow", false); set => Set("TextShadow", value); }
    }

    public class GridStyleInfoIdentity
    {
        internal GridStyleInfoIdentity(int row, int col) { RowIndex = row; ColIndex = col; }
        public int RowIndex { get; }
        public int ColIndex { get; }
    }

    /// <summary>
    /// The values of one cell, row, column, table or base style. Values not set here come from the
    /// grid: the row style, the column style, the table style, then the named base style.
    /// </summary>
    public class GridStyleInfo
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>();
        internal GridControlBase Grid;
        internal int Row = -1, Col = -1;
        internal GridBaseStylesMap BaseMap;   // set for base styles and cell styles of a grid

        internal bool Has(string key) => Values.ContainsKey(key);

        internal T Get<T>(string key, T fallback)
        {
            object value = Lookup(key, 0);
            if (value == null) return fallback;
            if (value is T typed) return typed;
            try { return (T)Convert.ChangeType(value, typeof(T)); } catch { return fallback; }
        }

        internal object Lookup(string key, int depth)
        {
            if (Values.TryGetValue(key, out object value)) return value;
            if (depth > 8) return null;
            if (Grid != null && (Row >= 0 || Col >= 0))
            {
                foreach (var parent in Grid.ParentStyles(Row, Col))
                    if (parent.Values.TryGetValue(key, out value)) return value;
            }
            string baseName = (string)LookupBaseName();
            if (BaseMap != null && baseName != null && BaseMap.Find(baseName) is GridBaseStyle b && b.StyleInfo != this)
                return b.StyleInfo.Lookup(key, depth + 1);
            return null;
        }

        object LookupBaseName()
        {
            if (Values.TryGetValue("BaseStyle", out object name)) return name;
            if (Grid != null && (Row >= 0 || Col >= 0))
                foreach (var parent in Grid.ParentStyles(Row, Col))
                    if (parent.Values.TryGetValue("BaseStyle", out name)) return name;
            if (BaseMap == null) return null;
            if (Grid != null && (Row >= 0 || Col >= 0))
                return Row == 0 && Col == 0 ? "Header" : Row == 0 ? "Column Header" : Col == 0 ? "Row Header" : "Standard";
            return Values.ContainsKey("BaseStyleName") && (string)Values["BaseStyleName"] == "Standard" ? null : "Standard";
        }

        internal void Set(string key, object value)
        {
            Values[key] = value;
            Grid?.CellChanged(Row, Col);
        }

        /// <summary>Copies every value set on <paramref name="source"/> into this style.</summary>
        internal void Merge(GridStyleInfo source)
        {
            if (source == null || source == this) return;
            foreach (var pair in source.Values) Values[pair.Key] = pair.Value;
            Grid?.CellChanged(Row, Col);
        }

        public object CellValue
        {
            get
            {
                object value = Lookup("CellValue", 0);
                Type type = CellValueType;
                if (value is string text && type != null && type != typeof(string) && type != typeof(object))
                {
                    try { return Convert.ChangeType(text, type, System.Globalization.CultureInfo.InvariantCulture); } catch { }
                }
                return value;
            }
            set => Set("CellValue", value);
        }
        public string Text
        {
            get => Convert.ToString(Lookup("CellValue", 0)) ?? "";
            set => Set("CellValue", value);
        }
        public Type CellValueType { get => Get<Type>("CellValueType", null); set => Set("CellValueType", value); }
        public string CellType { get => Get("CellType", "TextBox"); set => Set("CellType", value); }
        public string Description { get => Get("Description", ""); set => Set("Description", value); }
        public object Tag { get => Lookup("Tag", 0); set => Set("Tag", value); }
        public string BaseStyle { get => Get<string>("BaseStyle", null); set => Set("BaseStyle", value); }
        public GridHorizontalAlignment HorizontalAlignment { get => Get("HorizontalAlignment", GridHorizontalAlignment.Left); set => Set("HorizontalAlignment", value); }
        public GridVerticalAlignment VerticalAlignment { get => Get("VerticalAlignment", GridVerticalAlignment.Top); set => Set("VerticalAlignment", value); }
        public BrushInfo Interior { get => Get<BrushInfo>("Interior", null); set => Set("Interior", value); }
        public Color BackColor { get => Interior?.BackColor ?? Color.Empty; set => Interior = new BrushInfo(value); }
        public Color TextColor { get => Get("TextColor", Color.Empty); set => Set("TextColor", value); }
        public bool ReadOnly { get => Get("ReadOnly", false); set => Set("ReadOnly", value); }
        public bool Themed { get => Get("Themed", true); set => Set("Themed", value); }
        public GridShowButtons ShowButtons { get => Get("ShowButtons", GridShowButtons.Show); set => Set("ShowButtons", value); }
        public GridDropDownStyle DropDownStyle { get => Get("DropDownStyle", GridDropDownStyle.Editable); set => Set("DropDownStyle", value); }
        public GridCellAppearance CellAppearance { get => Get("CellAppearance", GridCellAppearance.Flat); set => Set("CellAppearance", value); }
        public GridMergeCellDirection MergeCell { get => Get("MergeCell", GridMergeCellDirection.None); set => Set("MergeCell", value); }
        public StringCollection ChoiceList { get => Get<StringCollection>("ChoiceList", null); set => Set("ChoiceList", value); }
        public System.Windows.Forms.Control Control { get => Get<System.Windows.Forms.Control>("Control", null); set => Set("Control", value); }
        public GridFontInfo Font => new GridFontInfo(this);
        public GridBordersInfo Borders => new GridBordersInfo(this);
        public GridCheckBoxCellInfo CheckBoxOptions => new GridCheckBoxCellInfo(this);
        public GridMarginsInfo TextMargins => new GridMarginsInfo(this);
        public GridCommentTipInfo CommentTip => new GridCommentTipInfo(this);
        public GridMaskEditInfo MaskEdit => new GridMaskEditInfo(this);
        public GridProgressBarInfo ProgressBar { get => new GridProgressBarInfo(this); set => value?.CopyTo(this); }
        public GridStyleInfoIdentity CellIdentity => new GridStyleInfoIdentity(Row, Col);
    }

    public class GridBaseStyle
    {
        string name;
        public GridBaseStyle() { StyleInfo = new GridStyleInfo(); }
        public string Name { get => name; set { name = value; StyleInfo.Values["BaseStyleName"] = value; } }
        public GridStyleInfo StyleInfo { get; }
    }

    public class GridBaseStylesMap
    {
        readonly Dictionary<string, GridBaseStyle> map = new Dictionary<string, GridBaseStyle>(StringComparer.OrdinalIgnoreCase);
        internal GridBaseStylesMap()
        {
            foreach (string name in new[] { "Standard", "Header", "Column Header", "Row Header" })
                Add(new GridBaseStyle { Name = name });
            this["Header"].StyleInfo.Values["CellType"] = "Header";
            this["Standard"].StyleInfo.Values["Interior"] = new BrushInfo(SystemColors.Window);
            this["Header"].StyleInfo.Values["Interior"] = new BrushInfo(SystemColors.Control);
            this["Column Header"].StyleInfo.Values["BaseStyle"] = "Header";
            this["Row Header"].StyleInfo.Values["BaseStyle"] = "Header";
        }
        internal GridBaseStyle Find(string name) => map.TryGetValue(name, out var style) ? style : null;
        void Add(GridBaseStyle style) { style.StyleInfo.BaseMap = this; map[style.Name ?? ""] = style; }
        public GridBaseStyle this[string name] => Find(name) ?? AddNew(name);
        GridBaseStyle AddNew(string name) { var style = new GridBaseStyle { Name = name }; Add(style); return style; }
        /// <summary>The designer's base styles: values set on them go over the style of that name.</summary>
        public void AddRange(GridBaseStyle[] styles)
        {
            foreach (var style in styles)
            {
                var existing = Find(style.Name ?? "");
                if (existing == null) Add(style); else existing.StyleInfo.Merge(style.StyleInfo);
            }
        }
    }

    public class GridCellInfo
    {
        public int Row { get; set; }
        public int Col { get; set; }
        public GridStyleInfo StyleInfo { get; } = new GridStyleInfo();
    }

    public class GridColWidth
    {
        public GridColWidth(int index, int width) { Index = index; Width = width; }
        public int Index { get; }
        public int Width { get; }
    }

    public class GridRowHeight
    {
        public GridRowHeight(int index, int height) { Index = index; Height = height; }
        public int Index { get; }
        public int Height { get; }
    }

    /// <summary>The designer's cell styles; Row or Col -1 names a whole column or row (both -1: the table).</summary>
    public class GridCellInfoCollection
    {
        readonly GridControlBase grid;
        internal GridCellInfoCollection(GridControlBase grid) { this.grid = grid; }
        public void AddRange(GridCellInfo[] cells) { foreach (var cell in cells) grid.StyleAt(cell.Row, cell.Col).Merge(cell.StyleInfo); }
    }

    public class GridColWidthCollection
    {
        readonly GridControlBase grid;
        internal GridColWidthCollection(GridControlBase grid) { this.grid = grid; }
        public void AddRange(GridColWidth[] widths) { foreach (var w in widths) grid.Cols.Size[w.Index] = w.Width; }
    }

    public class GridRowHeightCollection
    {
        readonly GridControlBase grid;
        internal GridRowHeightCollection(GridControlBase grid) { this.grid = grid; }
        public void AddRange(GridRowHeight[] heights) { foreach (var h in heights) grid.RowHeights[h.Index] = h.Height; }
    }

    public class GridCoveredRangesCollection
    {
        readonly GridControlBase grid;
        internal readonly List<GridRangeInfo> Ranges = new List<GridRangeInfo>();
        internal GridCoveredRangesCollection(GridControlBase grid) { this.grid = grid; }
        public void Add(GridRangeInfo range) { Ranges.Add(range); grid.Invalidate(); }
        internal GridRangeInfo Find(int row, int col) => Ranges.Find(r => r.Contains(row, col));
    }
}
