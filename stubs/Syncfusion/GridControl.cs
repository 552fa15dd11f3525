// Stand-in for the Syncfusion Windows Forms grid library (Syncfusion.Windows.Forms.Grid): the grid control.
// A Windows Forms control that keeps every cell's style, paints the cells in a plain look, turns clicks and
// keys into the grid's cell events, edits text cells in place and opens choice lists for combo-box cells.
// Written from Teatro's call sites; theme, Office and scroll-bar look settings are kept as set.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Windows.Forms;
using Syncfusion.Drawing;

namespace Syncfusion.Windows.Forms.Grid
{
    public class GridControlBase : Control
    {
        internal const int Dropped = int.MinValue;
        readonly Dictionary<(int, int), GridStyleInfo> cells = new Dictionary<(int, int), GridStyleInfo>();
        internal readonly Dictionary<int, int> RowHeightsMap = new Dictionary<int, int>();
        internal readonly Dictionary<int, int> ColWidthsMap = new Dictionary<int, int>();
        internal readonly HashSet<int> HiddenCols = new HashSet<int>();
        readonly Dictionary<(string, float, FontStyle), Font> fonts = new Dictionary<(string, float, FontStyle), Font>();
        readonly VScrollBar vbar = new VScrollBar { Dock = DockStyle.Right, Visible = false };
        readonly HScrollBar hbar = new HScrollBar { Dock = DockStyle.Bottom, Visible = false };
        readonly EditorBox editor = new EditorBox { Visible = false, BorderStyle = System.Windows.Forms.BorderStyle.None, Multiline = true };
        readonly GridComboBoxListBoxPart list = new GridComboBoxListBoxPart { Visible = false, IntegralHeight = false };
        readonly GridComboBoxCellRenderer comboRenderer;
        readonly GridProgressBarCellRenderer progressRenderer = new GridProgressBarCellRenderer();
        readonly GridCellRendererBase plainRenderer = new GridCellRendererBase();
        readonly GridCellButton button;
        int rowCount = 10, colCount = 10, updating, scrollX, scrollY, resizingCol = -1, dragCol = -1;
        bool editing, dropDownOpen;
        internal (int, int) HoverCell = (-1, -1), MouseDownCell = (-1, -1);

        public GridControlBase()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            Model = new GridModel(this);
            Cols = new GridModelColOperations(this);
            Rows = new GridModelRowOperations(this);
            RowHeights = new GridRowHeightsIndexer(this);
            Data = new GridData(this);
            CurrentCell = new GridCurrentCell(this);
            Properties = new GridProperties(this);
            CoveredRanges = new GridCoveredRangesCollection(this);
            GridCells = new GridCellInfoCollection(this);
            ColWidthEntries = new GridColWidthCollection(this);
            RowHeightEntries = new GridRowHeightCollection(this);
            comboRenderer = new GridComboBoxCellRenderer(list);
            button = new GridCellButton(this);
            Controls.AddRange(new Control[] { editor, list, vbar, hbar });
            vbar.Scroll += (s, e) => { scrollY = vbar.Value; Invalidate(); };
            hbar.Scroll += (s, e) => { scrollX = hbar.Value; Invalidate(); };
            editor.KeyDown += Editor_KeyDown;
            editor.KeyPress += (s, e) => CurrentCellKeyPress?.Invoke(this, e);
            editor.Leave += (s, e) => EndEditing(true);
            list.MouseUp += (s, e) => { if (list.SelectedIndex >= 0) CloseDropDown(PopupCloseType.Done); };
            list.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Return) CloseDropDown(PopupCloseType.Done);
                else if (e.KeyCode == Keys.Escape) CloseDropDown(PopupCloseType.Canceled);
            };
            list.Leave += (s, e) => CloseDropDown(PopupCloseType.Canceled);
        }

        // ---- events ----
        public event EventHandler<GridCellClickEventArgs> CellClick;
        public event EventHandler<GridCellClickEventArgs> CheckBoxClick;
        public event EventHandler<GridCurrentCellActivatingEventArgs> CurrentCellActivating;
        public event EventHandler CurrentCellChanged;
        public event KeyEventHandler CurrentCellKeyDown;
        public event KeyPressEventHandler CurrentCellKeyPress;
        public event EventHandler CurrentCellEditingComplete;
        public event EventHandler<PopupClosedEventArgs> CurrentCellCloseDropDown;
        public event EventHandler<GridCurrentCellShowingDropDownEventArgs> CurrentCellShowingDropDown;
        public event EventHandler<GridDrawCellEventArgs> DrawCell;
        public event EventHandler<GridDrawCellEventArgs> CellDrawn;
        public event EventHandler<GridDrawCellButtonBackgroundEventArgs> DrawCellButtonBackground;
        public event EventHandler<GridResizingColumnsEventArgs> ResizingColumns;
        public event EventHandler<GridRangeMovedEventArgs> ColsMoved;

        // ---- model ----
        public GridModel Model { get; }
        public GridModelColOperations Cols { get; }
        public GridModelRowOperations Rows { get; }
        public GridRowHeightsIndexer RowHeights { get; }
        public GridData Data { get; }
        public GridCurrentCell CurrentCell { get; }
        public GridProperties Properties { get; }
        public GridCoveredRangesCollection CoveredRanges { get; }
        public GridBaseStylesMap BaseStylesMap { get; } = new GridBaseStylesMap();
        public GridCellInfoCollection GridCells { get; }
        public GridColWidthCollection ColWidthEntries { get; }
        public GridRowHeightCollection RowHeightEntries { get; }
        public GridModelCommandManager CommandStack { get; } = new GridModelCommandManager();
        public ToolTip CellToolTip { get; } = new ToolTip();
        public ScrollerVisualStyle ThemeStyle { get; } = new ScrollerVisualStyle();

        public GridStyleInfo this[int row, int col]
        {
            get => StyleAt(row, col);
            set => StyleAt(row, col).Merge(value);
        }

        public int RowCount { get => rowCount; set => SetRowCount(value, true); }
        public int ColCount
        {
            get => colCount;
            set
            {
                if (value < colCount) Drop(key => key.Item2 > value);
                colCount = Math.Max(0, value);
                Invalidate();
            }
        }
        public int DefaultRowHeight { get; set; } = 20;
        internal int DefaultColWidth { get; set; } = 65;
        public Color GridLineColor { get => Properties.GridLineColor; set => Properties.GridLineColor = value; }
        public bool ShowRowHeaders { get => Properties.RowHeaders; set => Properties.RowHeaders = value; }
        public bool NumberedColHeaders { get; set; } = true;
        public bool NumberedRowHeaders { get; set; } = true;
        public GridCellActivateAction ActivateCurrentCellBehavior { get; set; }
        public GridControllerOptions ControllerOptions { get; set; } = GridControllerOptions.ClickCells | GridControllerOptions.ResizeCells | GridControllerOptions.SelectCells;
        public GridResizeCellsBehavior ResizeColsBehavior { get; set; } = GridResizeCellsBehavior.ResizeSingle;
        public GridScrollbarMode VScrollBehavior { get; set; } = GridScrollbarMode.Automatic;
        public GridScrollbarMode HScrollBehavior { get; set; } = GridScrollbarMode.Automatic;
        public int MouseWheelScrollLines { get; set; } = 3;
        public System.Windows.Forms.BorderStyle BorderStyle { get; set; }

        // ---- settings kept as set ----
        public GridSelectionFlags AllowSelection { get; set; }
        public GridBorderStyle DefaultGridBorderStyle { get; set; } = GridBorderStyle.Solid;
        /// <summary>
        /// Nothing in this stub reads this setting or those below it, except
        /// ShowCurrentCellBorderBehavior. Syncfusion acts on them: row resizing, thumb tracking,
        /// pixel scrolling, selection, visual styles and the Office scroll bars. Here they only
        /// hold what is set.
        /// </summary>
        public GridResizeCellsBehavior ResizeRowsBehavior { get; set; }
        public GridSerializeCellsBehavior SerializeCellsBehavior { get; set; }
        public GridShowCurrentCellBorder ShowCurrentCellBorderBehavior { get; set; }
        public bool SmartSizeBox { get; set; }
        public string ThemeName { get; set; }
        public bool UseRightToLeftCompatibleTextBox { get; set; }
        public bool VerticalThumbTrack { get; set; }
        public bool HorizontalThumbTrack { get; set; }
        public MouseButtons SelectCellsMouseButtonsMask { get; set; }
        /// <summary>
        /// Enter outside the editor does nothing in this stub, because OnKeyDown returns on any key
        /// it does not list. In Syncfusion, Enter moves the current cell in this direction.
        /// </summary>
        public GridDirectionType EnterKeyBehavior { get; set; }
        public bool HScrollPixel { get; set; }
        public bool VScrollPixel { get; set; }
        public SizeGripStyle SizeGripStyle { get; set; }
        /// <summary>
        /// No selection is drawn here, only the current cell's frame in PaintBorders. Syncfusion
        /// highlights selected ranges with this colour.
        /// </summary>
        public Color AlphaBlendSelectionColor { get; set; }
        public OfficeScrollBars GridOfficeScrollBars { get; set; }
        public GridVisualStyles GridVisualStyles { get; set; }
        public GridScrollCurrentCellReason AllowScrollCurrentCellInView { get; set; }
        public bool Office2007ScrollBars { get; set; }
        public Office2007ColorScheme Office2007ScrollBarsColorScheme { get; set; }
        public Office2010ColorScheme Office2010ScrollBarsColorScheme { get; set; }
        public bool ApplyVisualStyles { get; set; }
        public bool CanApplyTheme { get; set; }
        public bool ThemesEnabled { get; set; }
        public bool AllowHScrollOnMouseWheel { get; set; }
        public SelectionMode ListBoxSelectionMode { get; set; }
        /// <summary>
        /// Tab is never taken as an input key here, so it leaves the grid as in any control. In
        /// Syncfusion, with this set, Tab moves between cells.
        /// </summary>
        public bool WantTabKey { get; set; }
        public bool AllowDragSelectedCols { get; set; }

        // ---- storage ----
        internal GridStyleInfo StyleAt(int row, int col)
        {
            if (!cells.TryGetValue((row, col), out var style))
            {
                style = new GridStyleInfo { Grid = this, Row = row, Col = col, BaseMap = BaseStylesMap };
                cells[(row, col)] = style;
            }
            return style;
        }

        /// <summary>The cell's style for reading: the stored one, or an empty one that inherits.</summary>
        internal GridStyleInfo PeekStyle(int row, int col) =>
            cells.TryGetValue((row, col), out var style) ? style : new GridStyleInfo { Grid = this, Row = row, Col = col, BaseMap = BaseStylesMap };

        internal IEnumerable<GridStyleInfo> ParentStyles(int row, int col)
        {
            GridStyleInfo style;
            if (row >= 0 && col >= 0 && cells.TryGetValue((row, -1), out style)) yield return style;
            if (row >= 0 && col >= 0 && cells.TryGetValue((-1, col), out style)) yield return style;
            if ((row >= 0 || col >= 0) && cells.TryGetValue((-1, -1), out style)) yield return style;
        }

        internal void CellChanged(int row, int col) { if (updating == 0) Invalidate(); }

        internal void SetRowCount(int value, bool dropBeyond)
        {
            if (dropBeyond && value < rowCount) Drop(key => key.Item1 > value);
            rowCount = Math.Max(0, value);
            Invalidate();
        }

        void Drop(Func<(int, int), bool> which)
        {
            foreach (var key in cells.Keys.Where(which).ToList()) cells.Remove(key);
        }

        internal void RemapRows(Func<int, int> map)
        {
            Remap(map, true);
            var heights = RowHeightsMap.ToList();
            RowHeightsMap.Clear();
            foreach (var pair in heights) { int n = pair.Key < 1 ? pair.Key : map(pair.Key); if (n != Dropped) RowHeightsMap[n] = pair.Value; }
        }

        internal void RemapCols(Func<int, int> map)
        {
            Remap(map, false);
            var widths = ColWidthsMap.ToList();
            ColWidthsMap.Clear();
            foreach (var pair in widths) ColWidthsMap[pair.Key < 0 ? pair.Key : map(pair.Key)] = pair.Value;
            var hidden = HiddenCols.ToList();
            HiddenCols.Clear();
            foreach (int c in hidden) HiddenCols.Add(c < 0 ? c : map(c));
        }

        void Remap(Func<int, int> map, bool rows)
        {
            var old = cells.Values.ToList();
            cells.Clear();
            foreach (var style in old)
            {
                int index = rows ? style.Row : style.Col;
                int n = (rows ? index < 1 : index < 0) ? index : map(index);
                if (n == Dropped) continue;
                if (rows) style.Row = n; else style.Col = n;
                cells[(style.Row, style.Col)] = style;
            }
            Invalidate();
        }

        public void ChangeCells(GridRangeInfo range, GridStyleInfo style)
        {
            int right = Math.Min(range.Right, colCount), bottom = Math.Min(range.Bottom, rowCount);
            for (int r = range.Top; r <= bottom; r++)
                for (int c = range.Left; c <= right; c++)
                    StyleAt(r, c).Merge(style);
        }

        public void BeginUpdate() => updating++;
        public void EndUpdate() { if (updating > 0) updating--; if (updating == 0) Invalidate(); }
        public void RefreshRange(GridRangeInfo range) => Invalidate(RangeInfoToRectangle(range));
        /// <summary>
        /// Always gives true here, because the edited text is stored with no validation step. In
        /// Syncfusion, validation can refuse the edit, and then this gives false.
        /// </summary>
        public bool EndEdit() => EndEditing(true);

        public GridCellRendererBase GetCellRenderer(int row, int col)
        {
            switch (PeekStyle(row, col).CellType)
            {
                case GridCellTypeName.ComboBox: return comboRenderer;
                case GridCellTypeName.ProgressBar: return progressRenderer;
                default: return plainRenderer;
            }
        }

        // ---- geometry ----
        bool ColVisible(int c) => c >= 0 && c <= colCount && !HiddenCols.Contains(c) && (c > 0 || Properties.RowHeaders);
        bool ColFixed(int c) => c <= Cols.FrozenCount;
        int ColWidth(int c) => ColVisible(c) ? Cols.Size[c] : 0;
        int RowHeight(int r) => RowHeights[r];
        Rectangle CellArea => new Rectangle(0, 0, ClientSize.Width - (vbar.Visible ? vbar.Width : 0), ClientSize.Height - (hbar.Visible ? hbar.Height : 0));
        int FixedWidth { get { int w = 0; for (int c = 0; c <= Math.Min(Cols.FrozenCount, colCount); c++) w += ColWidth(c); return w; } }

        int ColLeft(int col)
        {
            int x = 0;
            if (ColFixed(col)) { for (int c = 0; c < col; c++) x += ColWidth(c); return x; }
            x = FixedWidth - scrollX;
            for (int c = Cols.FrozenCount + 1; c < col; c++) x += ColWidth(c);
            return x;
        }

        int RowTop(int row)
        {
            if (row <= 0) return 0;
            int y = RowHeight(0) - scrollY;
            for (int r = 1; r < row; r++) y += RowHeight(r);
            return y;
        }

        Rectangle CellRect(int row, int col) => new Rectangle(ColLeft(col), RowTop(row), ColWidth(col), RowHeight(row));

        public Rectangle RangeInfoToRectangle(GridRangeInfo range)
        {
            int right = Math.Min(range.Right, colCount), bottom = Math.Min(range.Bottom, rowCount);
            var a = CellRect(range.Top, range.Left);
            var b = CellRect(bottom, right);
            return Rectangle.FromLTRB(a.Left, a.Top, Math.Max(a.Left, b.Right), Math.Max(a.Top, b.Bottom));
        }

        public bool PointToRowCol(Point point, out int rowIndex, out int colIndex)
        {
            rowIndex = colIndex = -1;
            if (!CellArea.Contains(point)) return false;
            int fixedW = FixedWidth;
            for (int c = 0; c <= colCount; c++)
            {
                if (!ColVisible(c)) continue;
                int x = ColLeft(c);
                if (!ColFixed(c) && x + ColWidth(c) <= fixedW) continue;
                if (point.X >= x && point.X < x + ColWidth(c)) { colIndex = c; break; }
            }
            if (point.Y < RowHeight(0)) rowIndex = 0;
            else
            {
                int y = RowHeight(0) - scrollY;
                for (int r = 1; r <= rowCount; r++) { if (point.Y >= y && point.Y < y + RowHeight(r)) { rowIndex = r; break; } y += RowHeight(r); }
            }
            bool hit = rowIndex >= 0 && colIndex >= 0;
            if (!hit) rowIndex = colIndex = -1;
            return hit;
        }

        public bool ScrollCellInView(GridRangeInfo range) => ScrollCellInView(range.Top, Math.Min(range.Left, colCount));
        public bool ScrollCellInView(int row, int col, GridScrollCurrentCellReason reason) => ScrollCellInView(row, col);
        public bool ScrollCellInView(int row, int col)
        {
            var area = CellArea;
            if (row > 0)
            {
                int top = RowTop(row) + scrollY, visibleTop = RowHeight(0), height = area.Height - visibleTop;
                if (top - scrollY < visibleTop) scrollY = top - visibleTop;
                else if (top - scrollY + RowHeight(row) > area.Height) scrollY = Math.Min(top - visibleTop, top + RowHeight(row) - visibleTop - height);
            }
            if (col > Cols.FrozenCount && ColVisible(col))
            {
                int fixedW = FixedWidth, left = ColLeft(col) + scrollX;
                if (left - scrollX < fixedW) scrollX = left - fixedW;
                else if (left - scrollX + ColWidth(col) > area.Width) scrollX = Math.Min(left - fixedW, left + ColWidth(col) - area.Width);
            }
            scrollX = Math.Max(0, scrollX); scrollY = Math.Max(0, scrollY);
            Invalidate();
            return true;
        }

        void UpdateScrollBars()
        {
            int contentH = 0, contentW = 0;
            for (int r = 1; r <= rowCount; r++) contentH += RowHeight(r);
            for (int c = Cols.FrozenCount + 1; c <= colCount; c++) contentW += ColWidth(c);
            int viewH = ClientSize.Height - RowHeight(0) - (hbar.Visible ? hbar.Height : 0);
            int viewW = ClientSize.Width - FixedWidth - (vbar.Visible ? vbar.Width : 0);
            SetBar(vbar, VScrollBehavior, contentH, viewH, ref scrollY);
            SetBar(hbar, HScrollBehavior, contentW, viewW, ref scrollX);
        }

        static void SetBar(ScrollBar bar, GridScrollbarMode mode, int content, int view, ref int offset)
        {
            bool show = mode != GridScrollbarMode.Disabled && content > view && view > 0;
            if (bar.Visible != show) bar.Visible = show;
            offset = Math.Max(0, Math.Min(offset, Math.Max(0, content - view)));
            if (!show) return;
            bar.Minimum = 0; bar.Maximum = content - 1; bar.LargeChange = Math.Max(1, view); bar.SmallChange = 20;
            bar.Value = Math.Min(offset, bar.Maximum);
        }

        // ---- painting ----
        Font FontOf(GridStyleInfo style)
        {
            var f = style.Font;
            var key = (f.Facename, f.Size, f.FontStyle);
            if (!fonts.TryGetValue(key, out var font)) fonts[key] = font = f.ToFont();
            return font;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            UpdateScrollBars();
            var g = e.Graphics;
            var area = CellArea;
            g.Clear(Properties.BackgroundColor);
            int fixedW = FixedWidth, headH = RowHeight(0);
            var covered = CoveredRanges.Ranges;
            for (int pass = 0; pass < 4; pass++)
            {
                // body, frozen columns, header row, corner: later passes paint over earlier ones
                bool fixedRow = pass >= 2, fixedCol = pass == 1 || pass == 3;
                var clip = Rectangle.Intersect(area, Rectangle.FromLTRB(fixedCol ? 0 : fixedW, fixedRow ? 0 : headH, fixedCol ? fixedW : area.Right, fixedRow ? headH : area.Bottom));
                if (clip.Width <= 0 || clip.Height <= 0 || !clip.IntersectsWith(e.ClipRectangle)) continue;
                for (int r = fixedRow ? 0 : 1; r <= (fixedRow ? 0 : rowCount); r++)
                {
                    int top = RowTop(r);
                    if (top >= clip.Bottom) break;
                    if (top + RowHeight(r) <= clip.Top) continue;
                    for (int c = 0; c <= colCount; c++)
                    {
                        if (!ColVisible(c) || ColFixed(c) != fixedCol) continue;
                        if (covered.Count > 0 && CoveredRanges.Find(r, c) != null) continue;
                        var rect = CellRect(r, c);
                        if (rect.Left >= clip.Right || rect.Right <= clip.Left) continue;
                        g.SetClip(Rectangle.Intersect(clip, rect));
                        PaintCell(g, r, c, rect);
                    }
                }
                foreach (var range in covered)
                {
                    if ((range.Top == 0) != fixedRow || ColFixed(range.Left) != fixedCol || range.Top > rowCount) continue;
                    var rect = RangeInfoToRectangle(range);
                    if (!rect.IntersectsWith(clip)) continue;
                    g.SetClip(Rectangle.Intersect(clip, rect));
                    PaintCell(g, range.Top, range.Left, rect);
                }
            }
            g.ResetClip();
            if (BorderStyle != System.Windows.Forms.BorderStyle.None) ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            PlaceHostedControls(area, fixedW, headH);
            base.OnPaint(e);
        }

        void PaintCell(Graphics g, int r, int c, Rectangle rect)
        {
            var style = PeekStyle(r, c);
            var args = new GridDrawCellEventArgs(g, r, c, rect, style);
            DrawCell?.Invoke(this, args);
            if (!args.Cancel) PaintCellContent(g, r, c, rect, style);
            CellDrawn?.Invoke(this, args);
        }

        void PaintCellContent(Graphics g, int r, int c, Rectangle rect, GridStyleInfo style)
        {
            var interior = style.Interior;
            if (interior != null) interior.Fill(g, rect);
            string type = style.CellType;
            Color textColor = style.TextColor.IsEmpty ? ForeColor : style.TextColor;
            var inner = Rectangle.FromLTRB(rect.Left + 2, rect.Top + 1, rect.Right - 2, rect.Bottom - 1);
            switch (type)
            {
                case "CheckBox":
                    var box = new Rectangle(0, 0, 13, 13);
                    box.Y = rect.Top + (rect.Height - 13) / 2;
                    box.X = style.HorizontalAlignment == GridHorizontalAlignment.Left ? rect.Left + 3
                        : style.HorizontalAlignment == GridHorizontalAlignment.Right ? rect.Right - 16 : rect.Left + (rect.Width - 13) / 2;
                    ControlPaint.DrawCheckBox(g, box, (IsChecked(style) ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
                    break;
                case GridCellTypeName.PushButton:
                    bool pushed = MouseDownCell == (r, c) && MouseButtons != MouseButtons.None;
                    var face = Rectangle.FromLTRB(rect.Left + 1, rect.Top + 1, rect.Right - 1, rect.Bottom - 1);
                    var buttonArgs = new GridDrawCellButtonBackgroundEventArgs(g, face, style, button, pushed ? ButtonState.Pushed : ButtonState.Normal);
                    DrawCellButtonBackground?.Invoke(this, buttonArgs);
                    if (!buttonArgs.Cancel) ControlPaint.DrawButton(g, face, (pushed ? ButtonState.Pushed : ButtonState.Normal) | ButtonState.Flat);
                    DrawText(g, style.Description, FontOf(style), textColor, face, GridHorizontalAlignment.Center, GridVerticalAlignment.Middle);
                    break;
                case GridCellTypeName.ProgressBar:
                    var bar = style.ProgressBar;
                    int span = Math.Max(1, bar.Maximum - bar.Minimum);
                    double part = Math.Max(0, Math.Min(1, (bar.ProgressValue - bar.Minimum) / (double)span));
                    using (var brush = new SolidBrush(bar.ForeColor)) g.FillRectangle(brush, inner.Left, inner.Top, (int)(inner.Width * part), inner.Height);
                    if (bar.TextVisible)
                        DrawText(g, (int)Math.Round(part * 100) + "%", progressRenderer.Font ?? FontOf(style), bar.FontColor, inner, GridHorizontalAlignment.Center, GridVerticalAlignment.Middle);
                    break;
                case "Control":
                    break;
                default:
                    string text = ShownText(r, c, style.Text);
                    if (type == GridCellTypeName.ComboBox && style.ShowButtons == GridShowButtons.Show && inner.Width > 20)
                    {
                        var arrow = Rectangle.FromLTRB(inner.Right - 14, inner.Top, inner.Right, inner.Bottom);
                        ControlPaint.DrawComboButton(g, arrow, ButtonState.Flat);
                        inner.Width -= 15;
                    }
                    inner.Y += style.TextMargins.Top;
                    DrawText(g, text, FontOf(style), textColor, inner, style.HorizontalAlignment, style.VerticalAlignment);
                    break;
            }
            PaintBorders(g, r, c, rect, style);
        }

        /// <summary>A cell's text as shown: an empty header cell shows its number where the grid numbers its headers.</summary>
        internal string ShownText(int r, int c, string text) =>
            text.Length == 0 && ((r == 0 && c > 0 && NumberedColHeaders) || (c == 0 && r > 0 && NumberedRowHeaders)) ? (r == 0 ? c : r).ToString() : text;

        static void DrawText(Graphics g, string text, Font font, Color color, Rectangle rect, GridHorizontalAlignment h, GridVerticalAlignment v)
        {
            if (string.IsNullOrEmpty(text)) return;
            using (var format = new StringFormat { Trimming = StringTrimming.EllipsisCharacter })
            using (var brush = new SolidBrush(color))
            {
                format.Alignment = h == GridHorizontalAlignment.Left ? StringAlignment.Near : h == GridHorizontalAlignment.Right ? StringAlignment.Far : StringAlignment.Center;
                format.LineAlignment = v == GridVerticalAlignment.Top ? StringAlignment.Near : v == GridVerticalAlignment.Bottom ? StringAlignment.Far : StringAlignment.Center;
                g.DrawString(text, font, brush, rect, format);
            }
        }

        void PaintBorders(Graphics g, int r, int c, Rectangle rect, GridStyleInfo style)
        {
            var borders = style.Borders;
            Color lines = r == 0 || c == 0 ? Properties.FixedLinesColor : Properties.GridLineColor;
            DrawLine(g, borders.Right ?? new GridBorder(DefaultGridBorderStyle, lines), rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1);
            DrawLine(g, borders.Bottom ?? new GridBorder(DefaultGridBorderStyle, lines), rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1);
            if (borders.Left != null) DrawLine(g, borders.Left, rect.Left, rect.Top, rect.Left, rect.Bottom - 1);
            if (borders.Top != null) DrawLine(g, borders.Top, rect.Left, rect.Top, rect.Right - 1, rect.Top);
            if (CurrentCell.RowIndex == r && CurrentCell.ColIndex == c && (Focused || ShowCurrentCellBorderBehavior != GridShowCurrentCellBorder.GotFocus))
                using (var pen = new Pen(Focused ? Color.Black : Color.Gray)) g.DrawRectangle(pen, rect.Left, rect.Top, rect.Width - 2, rect.Height - 2);
        }

        static void DrawLine(Graphics g, GridBorder border, int x1, int y1, int x2, int y2)
        {
            if (border.Style == GridBorderStyle.None) return;
            using (var pen = new Pen(border.Color.IsEmpty ? Color.Black : border.Color))
            {
                if (border.Style == GridBorderStyle.DashDotDot) pen.DashStyle = DashStyle.DashDotDot;
                g.DrawLine(pen, x1, y1, x2, y2);
            }
        }

        /// <summary>Shows each cell's hosted control (cell type "Control") over its cell while the cell is in view.</summary>
        void PlaceHostedControls(Rectangle area, int fixedW, int headH)
        {
            foreach (var style in cells.Values)
            {
                if (!style.Values.TryGetValue("Control", out object value) || !(value is Control control) || control.Parent != this) continue;
                int r = style.Row, c = style.Col;
                bool show = r >= 1 && r <= rowCount && ColVisible(c);
                var rect = show ? Rectangle.Inflate(CellRect(r, c), -1, -1) : Rectangle.Empty;
                var clip = Rectangle.FromLTRB(ColFixed(c) ? 0 : fixedW, headH, area.Right, area.Bottom);
                show = show && clip.Contains(rect);
                if (show && control.Bounds != rect) control.Bounds = rect;
                if (control.Visible != show) control.Visible = show;
            }
        }

        // ---- current cell, editing, drop-down ----
        internal bool EditorFocused => editing && editor.Focused;

        internal bool MoveCurrentCell(int row, int col)
        {
            if (row < 1 || col < 1 || row > rowCount || col > colCount) return false;
            if (CurrentCell.RowIndex == row && CurrentCell.ColIndex == col) return true;
            var args = new GridCurrentCellActivatingEventArgs(row, col);
            CurrentCellActivating?.Invoke(this, args);
            if (args.Cancel) return false;
            CloseDropDown(PopupCloseType.Deactivated);
            EndEditing(true);
            CurrentCell.RowIndex = row;
            CurrentCell.ColIndex = col;
            Invalidate();
            return true;
        }

        internal static bool IsChecked(GridStyleInfo style)
        {
            object value = style.CellValue;
            string on = style.CheckBoxOptions.CheckedValue;
            if (value is bool b) return b == (on == "1" || string.Equals(on, "True", StringComparison.OrdinalIgnoreCase));
            return string.Equals(Convert.ToString(value), on, StringComparison.OrdinalIgnoreCase);
        }

        void ToggleCheckBox(int row, int col, MouseEventArgs mouse)
        {
            var style = StyleAt(row, col);
            if (style.ReadOnly) return;
            var args = new GridCellClickEventArgs(row, col, mouse);
            CheckBoxClick?.Invoke(this, args);
            if (args.Cancel) return;
            style.Text = IsChecked(style) ? style.CheckBoxOptions.UncheckedValue : style.CheckBoxOptions.CheckedValue;
            CurrentCellChanged?.Invoke(this, EventArgs.Empty);
        }

        void OpenCurrentCell(char? firstChar)
        {
            int r = CurrentCell.RowIndex, c = CurrentCell.ColIndex;
            if (r < 1 || c < 1) return;
            var style = StyleAt(r, c);
            if (style.ReadOnly) return;
            if (style.CellType == GridCellTypeName.ComboBox) { if (firstChar == null) ShowDropDown(style); return; }
            // Only ComboBox and TextBox cells open anything in this stub. Other editable
            // Syncfusion cell types, such as numeric up-down cells, get no in-place editor.
            if (style.CellType != GridCellTypeName.TextBox) return;
            ScrollCellInView(r, c);
            editing = true;
            editor.Font = FontOf(style);
            editor.BackColor = style.BackColor.IsEmpty ? SystemColors.Window : style.BackColor;
            editor.Text = firstChar?.ToString() ?? style.Text;
            editor.Bounds = Rectangle.Inflate(CellRect(r, c), -1, -1);
            editor.Visible = true;
            editor.Focus();
            editor.SelectionStart = editor.Text.Length;
        }

        internal bool EndEditing(bool keep)
        {
            if (!editing) return true;
            editing = false;
            string text = editor.Text;
            editor.Visible = false;
            if (keep)
            {
                StyleAt(CurrentCell.RowIndex, CurrentCell.ColIndex).Text = text;
                CurrentCellEditingComplete?.Invoke(this, EventArgs.Empty);
            }
            if (ContainsFocus) Focus();
            return true;
        }

        void Editor_KeyDown(object sender, KeyEventArgs e)
        {
            CurrentCellKeyDown?.Invoke(this, e);
            if (e.Handled || !editing) return;
            if (e.KeyCode == Keys.Return)
            {
                if (e.Control) { editor.SelectedText = Environment.NewLine; }
                else EndEditing(true);
                e.SuppressKeyPress = true;
            }
            else if (e.KeyCode == Keys.Escape) { EndEditing(false); e.SuppressKeyPress = true; }
        }

        void ShowDropDown(GridStyleInfo style)
        {
            list.DrawMode = DrawMode.Normal;
            list.Items.Clear();
            var choices = style.ChoiceList;
            if (choices != null) foreach (string item in choices) list.Items.Add(item);
            var args = new GridCurrentCellShowingDropDownEventArgs();
            CurrentCellShowingDropDown?.Invoke(this, args);
            if (args.Cancel) return;
            list.Font = FontOf(style);
            list.SelectedIndex = list.Items.IndexOf(style.Text);
            var cell = CellRect(CurrentCell.RowIndex, CurrentCell.ColIndex);
            int height = Math.Max(1, Math.Min(list.Items.Count, list.DropDownRows)) * list.ItemHeight + 4;
            int top = cell.Bottom + height <= CellArea.Bottom ? cell.Bottom : Math.Max(0, cell.Top - height);
            list.Bounds = new Rectangle(cell.Left, top, Math.Max(cell.Width, 60), height);
            dropDownOpen = true;
            list.Visible = true;
            list.BringToFront();
            list.Focus();
        }

        internal void CloseDropDown(PopupCloseType how)
        {
            if (!dropDownOpen) return;
            dropDownOpen = false;
            if (how == PopupCloseType.Done && list.SelectedIndex >= 0)
                StyleAt(CurrentCell.RowIndex, CurrentCell.ColIndex).Text = list.SelectedItem.ToString();
            list.Visible = false;
            CurrentCellCloseDropDown?.Invoke(this, new PopupClosedEventArgs(how));
            if (ContainsFocus) Focus();
        }

        // ---- mouse and keys ----
        int ResizeEdge(Point p, int row)
        {
            // Only column edges in the header row start a resize; ResizeRowsBehavior is never
            // read, so row heights cannot be dragged here. Syncfusion lets rows be resized as
            // well.
            if (row != 0 || ResizeColsBehavior == GridResizeCellsBehavior.None || (ControllerOptions & GridControllerOptions.ResizeCells) == 0) return -1;
            for (int c = 0; c <= colCount; c++)
                if (ColVisible(c) && Math.Abs(p.X - (ColLeft(c) + ColWidth(c))) <= 3) return c;
            return -1;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            CloseDropDown(PopupCloseType.Canceled);
            EndEditing(true);
            if (!Focused) Focus();
            PointToRowCol(e.Location, out int r, out int c);
            MouseDownCell = (r, c);
            int edge = e.Button == MouseButtons.Left ? ResizeEdge(e.Location, r) : -1;
            if (edge < 0 && r < 0 && e.Y < RowHeight(0)) edge = ResizeEdge(e.Location, 0);
            if (edge >= 0)
            {
                var args = new GridResizingColumnsEventArgs(GridRangeInfo.Cols(edge, edge));
                ResizingColumns?.Invoke(this, args);
                if (!args.Cancel) { resizingCol = edge; return; }
            }
            if (e.Button == MouseButtons.Left && r == 0 && c > 0 && (ControllerOptions & GridControllerOptions.DragColumnHeader) != 0) dragCol = c;
            base.OnMouseDown(e);
            if (e.Button == MouseButtons.Left && MoveCurrentCell(r, c) && ActivateCurrentCellBehavior == GridCellActivateAction.ClickOnCell)
                OpenCurrentCell(null);
            Invalidate();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (resizingCol >= 0)
            {
                Cols.Size[resizingCol] = Math.Max(Model.Options.MinResizeColSize, e.X - ColLeft(resizingCol));
                return;
            }
            PointToRowCol(e.Location, out int r, out int c);
            Cursor = ResizeEdge(e.Location, r < 0 && e.Y < RowHeight(0) ? 0 : r) >= 0 ? Cursors.VSplit : Cursors.Default;
            if (HoverCell != (r, c)) { HoverCell = (r, c); Invalidate(); }
            base.OnMouseMove(e);
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            HoverCell = (-1, -1);
            Invalidate();
            base.OnMouseLeave(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (resizingCol >= 0) { resizingCol = -1; return; }
            PointToRowCol(e.Location, out int r, out int c);
            if (dragCol >= 0 && r == 0 && c > 0 && c != dragCol)
            {
                int from = dragCol;
                Cols.MoveRange(from, 1, c);
                ColsMoved?.Invoke(this, new GridRangeMovedEventArgs(from, 1, c));
            }
            dragCol = -1;
            var down = MouseDownCell;
            base.OnMouseUp(e);
            MouseDownCell = (-1, -1);
            if (e.Button == MouseButtons.Left && down == (r, c) && r >= 1 && c >= 1)
            {
                var args = new GridCellClickEventArgs(r, c, e);
                CellClick?.Invoke(this, args);
                if (!args.Cancel && CurrentCell.RowIndex == r && CurrentCell.ColIndex == c && StyleAt(r, c).CellType == "CheckBox")
                    ToggleCheckBox(r, c, e);
            }
            Invalidate();
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            PointToRowCol(e.Location, out int r, out int c);
            if (e.Button == MouseButtons.Left && r == CurrentCell.RowIndex && c == CurrentCell.ColIndex && ActivateCurrentCellBehavior == GridCellActivateAction.DblClickOnCell)
                OpenCurrentCell(null);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if ((ModifierKeys & Keys.Control) != 0 || !vbar.Visible) return;
            // Scrolls by MouseWheelScrollLines times DefaultRowHeight pixels whatever the rows'
            // own heights are: with 3 and 20, each notch moves 60 pixels. Syncfusion scrolls by
            // whole rows unless pixel scrolling is on.
            scrollY -= Math.Sign(e.Delta) * MouseWheelScrollLines * DefaultRowHeight;
            UpdateScrollBars();
            Invalidate();
        }

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Return: return true;
                default: return base.IsInputKey(keyData);
            }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || CurrentCell.RowIndex < 1) return;
            CurrentCellKeyDown?.Invoke(this, e);
            if (e.Handled) return;
            int r = CurrentCell.RowIndex, c = CurrentCell.ColIndex;
            // Only the arrow keys, F2 and Space are handled. PageUp, PageDown, Home, End and Tab,
            // which move the current cell in Syncfusion, fall to the default case and do nothing.
            switch (e.KeyCode)
            {
                case Keys.Up: r--; break;
                case Keys.Down: r++; break;
                case Keys.Left: do c--; while (c > 0 && !ColVisible(c)); break;
                case Keys.Right: do c++; while (c <= colCount && !ColVisible(c)); break;
                case Keys.F2: OpenCurrentCell(null); return;
                case Keys.Space:
                    if (StyleAt(r, c).CellType == "CheckBox") ToggleCheckBox(r, c, null);
                    return;
                default: return;
            }
            if (MoveCurrentCell(r, c)) ScrollCellInView(r, c);
            e.Handled = true;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (e.Handled || CurrentCell.RowIndex < 1 || char.IsControl(e.KeyChar)) return;
            CurrentCellKeyPress?.Invoke(this, e);
            if (!e.Handled) OpenCurrentCell(e.KeyChar);
        }

        /// <summary>The in-place text editor; it receives Enter and Escape itself.</summary>
        class EditorBox : TextBox
        {
            protected override bool IsInputKey(Keys keyData) =>
                (keyData & Keys.KeyCode) == Keys.Return || (keyData & Keys.KeyCode) == Keys.Escape || base.IsInputKey(keyData);
        }
    }

    public class GridControl : GridControlBase, ISupportInitialize
    {
        public void BeginInit() => BeginUpdate();
        public void EndInit() => EndUpdate();
    }
}
