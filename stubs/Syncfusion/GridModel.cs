// Stand-in for the Syncfusion Windows Forms grid library (Syncfusion.Windows.Forms.Grid): the grid's model
// parts Teatro reaches through GridControl (cell indexer, column and row operations, sizes, sorting), the
// current cell, the cell renderers and the event argument types. Written from Teatro's call sites.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Syncfusion.Windows.Forms.Grid
{
    /// <summary>
    /// Model parts of the grid, each kept as a thin view over a GridControlBase: the indexers,
    /// column and row operations and sorting read and write that control's maps and styles,
    /// renumber cells through its RemapCols and RemapRows, and most setters repaint the control
    /// through Invalidate.
    /// </summary>
    [Flags] public enum GridResizeCellsBehavior { None = 0, InsideGrid = 1, ResizeSingle = 2 }
    [Flags] public enum GridScrollbarMode { Disabled = 0, Enabled = 1, Automatic = 2, DetectIfShared = 4 }
    [Flags] public enum GridControllerOptions { ClickCells = 1, SelectCells = 2, ResizeCells = 4, DragColumnHeader = 8 }
    public enum GridShowCurrentCellBorder { AlwaysVisible, GrayWhenLostFocus, GotFocus }
    public enum GridSelectionFlags { None }
    public enum GridSerializeCellsBehavior { None, SerializeIntoCode, SerializeAsRangeStylesIntoCode }
    public enum GridDirectionType { None }
    public enum GridScrollCurrentCellReason { None }
    public enum GridCellActivateAction { ClickOnCell, DblClickOnCell }

    public class GridProperties
    {
        readonly GridControlBase grid;
        Color gridLineColor = Color.FromArgb(208, 215, 229);
        bool rowHeaders = true;
        Color background;
        internal GridProperties(GridControlBase grid) { this.grid = grid; }
        public bool Buttons3D { get; set; } = true;
        public Color FixedLinesColor { get; set; } = Color.DarkGray;
        public Color ResizingCellsLinesColor { get; set; } = Color.DarkGray;
        public Color GridLineColor { get => gridLineColor; set { gridLineColor = value; grid.Invalidate(); } }
        public bool RowHeaders { get => rowHeaders; set { rowHeaders = value; grid.Invalidate(); } }
        /// <summary>The colour of the area no cell covers; until set, the control's BackColor.</summary>
        public Color BackgroundColor { get => background.IsEmpty ? grid.BackColor : background; set { background = value; grid.Invalidate(); } }
    }

    public class GridModelOptions
    {
        public int MinResizeColSize { get; set; } = 5;
        public bool SmoothControlResize { get; set; }
    }

    public class GridModelCommandManager
    {
        public bool Enabled { get; set; } = true;
    }

    /// <summary>The grid's data: the cell styles by row and column.</summary>
    public class GridModel
    {
        internal readonly GridControlBase Grid;
        internal GridModel(GridControlBase grid) { Grid = grid; }
        public GridStyleInfo this[int row, int col] => Grid.StyleAt(row, col);
        public GridModelOptions Options { get; } = new GridModelOptions();
    }

    public class GridColHiddenIndexer
    {
        readonly GridControlBase grid;
        internal GridColHiddenIndexer(GridControlBase grid) { this.grid = grid; }
        public bool this[int col]
        {
            get => grid.HiddenCols.Contains(col);
            set { if (value) grid.HiddenCols.Add(col); else grid.HiddenCols.Remove(col); grid.Invalidate(); }
        }
    }

    public class GridColSizeIndexer
    {
        readonly GridControlBase grid;
        internal GridColSizeIndexer(GridControlBase grid) { this.grid = grid; }
        public int this[int col]
        {
            get => grid.ColWidthsMap.TryGetValue(col, out int w) ? w : grid.DefaultColWidth;
            set { grid.ColWidthsMap[col] = value; grid.Invalidate(); }
        }
    }

    public class GridRowHeightsIndexer
    {
        readonly GridControlBase grid;
        internal GridRowHeightsIndexer(GridControlBase grid) { this.grid = grid; }
        public int this[int row]
        {
            get => grid.RowHeightsMap.TryGetValue(row, out int h) ? h : grid.DefaultRowHeight;
            set { grid.RowHeightsMap[row] = value; grid.Invalidate(); }
        }
    }

    public class GridModelColOperations
    {
        readonly GridControlBase grid;
        int frozen;
        internal GridModelColOperations(GridControlBase grid) { this.grid = grid; Hidden = new GridColHiddenIndexer(grid); Size = new GridColSizeIndexer(grid); }
        public GridColHiddenIndexer Hidden { get; }
        public GridColSizeIndexer Size { get; }
        /// <summary>Columns 1 to FrozenCount stay beside the row headers while the rest scroll.</summary>
        public int FrozenCount { get => frozen; set { frozen = Math.Max(0, value); grid.Invalidate(); } }

        /// <summary>Moves <paramref name="count"/> columns from <paramref name="from"/> so that they start at <paramref name="dest"/>.</summary>
        public bool MoveRange(int from, int count, int dest)
        {
            var order = new List<int>();
            for (int c = 0; c <= grid.ColCount; c++) order.Add(c);
            if (from < 0 || count < 1 || from + count - 1 > grid.ColCount || dest < 0 || dest + count - 1 > grid.ColCount) return false;
            var block = order.GetRange(from, count);
            order.RemoveRange(from, count);
            order.InsertRange(dest, block);
            var map = new Dictionary<int, int>();
            for (int i = 0; i < order.Count; i++) map[order[i]] = i;
            grid.RemapCols(c => map.TryGetValue(c, out int n) ? n : c);
            return true;
        }
    }

    public class GridModelRowOperations
    {
        readonly GridControlBase grid;
        internal GridModelRowOperations(GridControlBase grid) { this.grid = grid; }

        public bool InsertRange(int at, int count)
        {
            if (count < 1 || at < 1) return false;
            grid.RemapRows(r => r >= at ? r + count : r);
            grid.SetRowCount(grid.RowCount + count, false);
            return true;
        }

        /// <summary>Removes the rows <paramref name="from"/> to <paramref name="to"/>, both included.</summary>
        public bool RemoveRange(int from, int to)
        {
            if (from < 1 || to < from || from > grid.RowCount) return false;
            to = Math.Min(to, grid.RowCount);
            int n = to - from + 1;
            grid.RemapRows(r => r < from ? r : r <= to ? GridControlBase.Dropped : r - n);
            grid.SetRowCount(grid.RowCount - n, false);
            return true;
        }
    }

    public class GridData
    {
        readonly GridControlBase grid;
        internal GridData(GridControlBase grid) { this.grid = grid; }

        /// <summary>Orders the rows below the header by the text of one column, keeping each row whole.</summary>
        public void SortByColumn(int col, ListSortDirection direction)
        {
            var rows = new List<int>();
            for (int r = 1; r <= grid.RowCount; r++) rows.Add(r);
            var keys = rows.ConvertAll(r => grid.StyleAt(r, col).Text);
            var sorted = new List<int>(rows);
            // a stable sort: equal texts keep their order
            sorted.Sort((a, b) =>
            {
                int cmp = string.Compare(keys[a - 1], keys[b - 1], StringComparison.CurrentCulture);
                if (direction == ListSortDirection.Descending) cmp = -cmp;
                return cmp != 0 ? cmp : a.CompareTo(b);
            });
            var map = new Dictionary<int, int>();
            for (int i = 0; i < sorted.Count; i++) map[sorted[i]] = i + 1;
            grid.RemapRows(r => map.TryGetValue(r, out int n) ? n : r);
        }
    }

    /// <summary>The cell that takes clicks and keys, and its text editor or drop-down list while it is open.</summary>
    public class GridCurrentCell
    {
        readonly GridControlBase grid;
        internal GridCurrentCell(GridControlBase grid) { this.grid = grid; }
        public int RowIndex { get; internal set; } = -1;
        public int ColIndex { get; internal set; } = -1;
        public bool HasControlFocus => grid.EditorFocused;
        public GridCellRendererBase Renderer => RowIndex < 0 ? null : grid.GetCellRenderer(RowIndex, ColIndex);
        /// <summary>Makes the cell current, unless a CurrentCellActivating handler cancels.</summary>
        public bool Activate(int row, int col) => grid.MoveCurrentCell(row, col);
        /// <summary>Writes an open editor's text into the cell and closes the editor.</summary>
        public bool EndEdit() => grid.EndEditing(true);
        /// <summary>Closes an open editor or drop-down; the editor's text is kept unless <paramref name="discardChanges"/>.</summary>
        public bool Deactivate(bool discardChanges)
        {
            grid.CloseDropDown(PopupCloseType.Deactivated);
            grid.EndEditing(!discardChanges);
            return true;
        }
    }

    public class GridCellRendererBase
    {
        internal GridCellRendererBase() { }
    }

    public class GridComboBoxListBoxPart : ListBox
    {
        public int DropDownRows { get; set; } = 6;
    }

    public class GridComboBoxCellRenderer : GridCellRendererBase
    {
        internal GridComboBoxCellRenderer(GridComboBoxListBoxPart list) { ListBoxPart = list; }
        public GridComboBoxListBoxPart ListBoxPart { get; }
    }

    /// <summary>The look of the progress-bar cells; its font (at first a control's default font) is the one they draw their text in.</summary>
    public class GridProgressBar
    {
        public Font Font { get; set; } = Control.DefaultFont;
    }

    public class GridProgressBarCellRenderer : GridCellRendererBase
    {
#pragma warning disable 0649, 0169
        // Teatro reads and writes this field by reflection under this name.
        private GridProgressBar progressBar = new GridProgressBar();
#pragma warning restore 0649, 0169
        internal Font Font => progressBar.Font;
    }

    public class GridCellButton
    {
        readonly GridControlBase grid;
        internal GridCellButton(GridControlBase grid) { this.grid = grid; }
        public bool IsHovering(int row, int col) => grid.HoverCell == (row, col);
        public bool IsMouseDown(int row, int col) => grid.MouseDownCell == (row, col) && Control.MouseButtons != MouseButtons.None;
    }

    public class GridCellClickEventArgs : CancelEventArgs
    {
        internal GridCellClickEventArgs(int row, int col, MouseEventArgs mouse) { RowIndex = row; ColIndex = col; MouseEventArgs = mouse; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public MouseEventArgs MouseEventArgs { get; }
    }

    public class GridCurrentCellActivatingEventArgs : CancelEventArgs
    {
        internal GridCurrentCellActivatingEventArgs(int row, int col) { RowIndex = row; ColIndex = col; }
        public int RowIndex { get; }
        public int ColIndex { get; }
    }

    public class GridDrawCellEventArgs : CancelEventArgs
    {
        internal GridDrawCellEventArgs(Graphics g, int row, int col, Rectangle bounds, GridStyleInfo style) { Graphics = g; RowIndex = row; ColIndex = col; Bounds = bounds; Style = style; }
        public Graphics Graphics { get; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public Rectangle Bounds { get; }
        public GridStyleInfo Style { get; }
    }

    public class GridDrawCellButtonBackgroundEventArgs : CancelEventArgs
    {
        internal GridDrawCellButtonBackgroundEventArgs(Graphics g, Rectangle bounds, GridStyleInfo style, GridCellButton button, ButtonState state)
        { Graphics = g; Bounds = bounds; Style = style; Button = button; ButtonState = state; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public GridStyleInfo Style { get; }
        public GridCellButton Button { get; }
        public ButtonState ButtonState { get; }
    }

    public class GridResizingColumnsEventArgs : CancelEventArgs
    {
        internal GridResizingColumnsEventArgs(GridRangeInfo columns) { Columns = columns; }
        public GridRangeInfo Columns { get; }
    }

    public class GridRangeMovedEventArgs : EventArgs
    {
        internal GridRangeMovedEventArgs(int from, int count, int to) { From = from; Count = count; To = to; }
        public int From { get; }
        public int Count { get; }
        public int To { get; }
    }

    public class GridCurrentCellShowingDropDownEventArgs : CancelEventArgs { internal GridCurrentCellShowingDropDownEventArgs() { } }
    public class GridCellMouseEventArgs : CancelEventArgs { internal GridCellMouseEventArgs() { } }
    public class GridSaveCellInfoEventArgs : EventArgs { internal GridSaveCellInfoEventArgs() { } }
    public class GridCellsChangedEventArgs : EventArgs { internal GridCellsChangedEventArgs() { } }
    public class GridCellButtonClickedEventArgs : EventArgs { internal GridCellButtonClickedEventArgs() { } }

    public class DrawCommentIndicatorEventArgs : EventArgs
    {
        internal DrawCommentIndicatorEventArgs(GridStyleInfo style) { Style = style; }
        public GridStyleInfo Style { get; }
    }
}
