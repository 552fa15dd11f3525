// Stand-in for the Syncfusion grid converters (Syncfusion.GridExcelConverter, Syncfusion.GridHelperClasses,
// Syncfusion.Pdf.Graphics): the grid's cells go to an Excel workbook and back (NPOI), to PDF (PDFsharp), to
// RTF that Word opens (MigraDoc), and to the printer through the standard PrintDocument.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using NPOI.SS.UserModel;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using Syncfusion.Windows.Forms.Grid;

namespace Syncfusion.Windows.Forms.Grid
{
    /// <summary>The grid's shown rows and columns with their sizes, for the exports and printing.</summary>
    internal class GridSheet
    {
        internal readonly GridControlBase Grid;
        internal readonly List<int> Cols = new List<int>();
        internal int Rows => Grid.RowCount;

        internal GridSheet(GridControlBase grid, bool skipHidden)
        {
            Grid = grid;
            for (int c = 0; c <= grid.ColCount; c++)
                if (!(skipHidden && grid.Cols.Hidden[c]) && (c > 0 || grid.Properties.RowHeaders || !skipHidden)) Cols.Add(c);
        }

        internal GridStyleInfo Style(int row, int col) => Grid.PeekStyle(row, col);
        internal int Width(int col) => Grid.Cols.Size[col];
        internal int Height(int row) => Grid.RowHeights[row];

        /// <summary>The text a cell shows: check boxes give "x" when checked, buttons and bars nothing.</summary>
        internal static string Text(GridStyleInfo style)
        {
            switch (style.CellType)
            {
                case "CheckBox": return GridControlBase.IsChecked(style) ? "x" : "";
                case GridCellTypeName.PushButton: case GridCellTypeName.ProgressBar: case "Control": return "";
                default: return style.Text;
            }
        }

        /// <summary>Draws rows <paramref name="first"/> to <paramref name="last"/> below a copy of the header row, scaled; with <paramref name="numbered"/>, headers are numbered as on screen.</summary>
        internal void DrawPage(int first, int last, double left, double top, double scale,
            Action<Color, double, double, double, double> fill, Action<string, GridStyleInfo, double, double, double, double> text, Action<double, double, double, double> frame, bool numbered = false)
        {
            double y = top;
            var rows = new List<int> { 0 };
            for (int r = first; r <= last; r++) rows.Add(r);
            foreach (int row in rows)
            {
                double x = left, h = Height(row) * scale;
                foreach (int c in Cols)
                {
                    var style = Style(row, c);
                    double w = Width(c) * scale;
                    var back = style.BackColor;
                    if (!back.IsEmpty && back.ToArgb() != Color.White.ToArgb()) fill(back, x, y, w, h);
                    text(numbered ? Grid.ShownText(row, c, Text(style)) : Text(style), style, x, y, w, h);
                    frame(x, y, w, h);
                    x += w;
                }
                y += h;
            }
        }

        /// <summary>Splits rows 1..Rows into pages that fit <paramref name="height"/> below a header row.</summary>
        internal List<(int, int)> Pages(double height, double scale)
        {
            var pages = new List<(int, int)>();
            double room = height - Height(0) * scale, used = 0;
            int start = 1;
            for (int r = 1; r <= Rows; r++)
            {
                double h = Height(r) * scale;
                if (used + h > room && r > start) { pages.Add((start, r - 1)); start = r; used = 0; }
                used += h;
            }
            pages.Add((start, Rows));
            return pages;
        }

        internal double TotalWidth { get { double w = 0; foreach (int c in Cols) w += Width(c); return w; } }
    }
}

namespace Syncfusion.GridExcelConverter
{
    using NPOI.HSSF.UserModel;

    /// <summary>Writes a grid into an Excel workbook and reads one back into a grid (.xls by HSSF, .xlsx by XSSF).</summary>
    public class GridExcelConverterControl
    {
        public enum ExportHiddenColumns { Ignore, DoNotExport }
        public bool AutoFitRows { get; set; }
        public bool ExportBorders { get; set; }
        public ExportHiddenColumns ExportHiddenColumnsMode { get; set; }
        public bool ExportStyle { get; set; }
        /// <summary>
        /// Not read in this stub. GridToExcel picks the format from the file name: .xlsx gives an
        /// XSSF workbook and any other name an HSSF one. Syncfusion instead writes the file in the
        /// version set here.
        /// </summary>
        public Syncfusion.XlsIO.ExcelVersion ExcelVersion { get; set; }

        public void GridToExcel(GridModel model, string fileName)
        {
            var sheetData = new GridSheet(model.Grid, ExportHiddenColumnsMode == ExportHiddenColumns.DoNotExport);
            IWorkbook book = fileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) ? (IWorkbook)new NPOI.XSSF.UserModel.XSSFWorkbook() : new HSSFWorkbook();
            var sheet = book.CreateSheet("Sheet1");
            var styles = new Dictionary<string, ICellStyle>();
            for (int i = 0; i < sheetData.Cols.Count; i++) sheet.SetColumnWidth(i, Math.Min(255 * 256, sheetData.Width(sheetData.Cols[i]) * 256 / 7));
            // Covered ranges are not merged in the sheet; each cell is written on its own.
            // Syncfusion's converter exports covered cells as merged ranges.
            for (int r = 0; r <= sheetData.Rows; r++)
            {
                var row = sheet.CreateRow(r);
                if (!AutoFitRows) row.HeightInPoints = sheetData.Height(r) * 0.75f;
                for (int i = 0; i < sheetData.Cols.Count; i++)
                {
                    var style = sheetData.Style(r, sheetData.Cols[i]);
                    var cell = row.CreateCell(i);
                    object value = style.CellValue;
                    if (value is double || value is int || value is float || value is decimal || value is short || value is long)
                        cell.SetCellValue(Convert.ToDouble(value));
                    else
                        cell.SetCellValue(GridSheet.Text(style));
                    if (ExportStyle || ExportBorders) cell.CellStyle = CellStyle(book, styles, style);
                }
            }
            using (var stream = File.Create(fileName)) book.Write(stream);
        }

        ICellStyle CellStyle(IWorkbook book, Dictionary<string, ICellStyle> styles, GridStyleInfo style)
        {
            var font = style.Font;
            var back = style.BackColor;
            string key = ExportStyle ? $"{font.Facename}|{font.Size}|{font.Bold}|{font.Italic}|{back.ToArgb()}|{style.HorizontalAlignment}" : "plain";
            if (styles.TryGetValue(key, out var cellStyle)) return cellStyle;
            cellStyle = book.CreateCellStyle();
            if (ExportStyle)
            {
                var f = book.CreateFont();
                f.FontName = font.Facename;
                f.FontHeightInPoints = Math.Max(1, font.Size);
                f.IsBold = font.Bold;
                f.IsItalic = font.Italic;
                cellStyle.SetFont(f);
                cellStyle.Alignment = style.HorizontalAlignment == GridHorizontalAlignment.Center ? HorizontalAlignment.Center
                    : style.HorizontalAlignment == GridHorizontalAlignment.Right ? HorizontalAlignment.Right : HorizontalAlignment.Left;
                cellStyle.VerticalAlignment = VerticalAlignment.Center;
                if (!back.IsEmpty && back.ToArgb() != Color.White.ToArgb())
                {
                    cellStyle.FillPattern = FillPattern.SolidForeground;
                    if (book is HSSFWorkbook hssf)
                    {
                        var color = hssf.GetCustomPalette().FindSimilarColor(back.R, back.G, back.B);
                        if (color != null) cellStyle.FillForegroundColor = color.Indexed;
                    }
                    else if (cellStyle is NPOI.XSSF.UserModel.XSSFCellStyle xssf)
                        xssf.SetFillForegroundColor(new NPOI.XSSF.UserModel.XSSFColor(new[] { back.R, back.G, back.B }));
                }
            }
            if (ExportBorders)
                cellStyle.BorderBottom = cellStyle.BorderTop = cellStyle.BorderLeft = cellStyle.BorderRight = BorderStyle.Thin;
            return styles[key] = cellStyle;
        }

        /// <summary>Fills the grid from the first sheet: sheet row r, column c becomes grid cell (r, c).</summary>
        public void ExcelToGrid(string fileName, GridModel model)
        {
            var grid = model.Grid;
            IWorkbook book;
            using (var stream = File.OpenRead(fileName)) book = WorkbookFactory.Create(stream);
            var sheet = book.GetSheetAt(0);
            var formatter = new DataFormatter();
            int lastCol = 0;
            for (int r = 0; r <= sheet.LastRowNum; r++) lastCol = Math.Max(lastCol, (sheet.GetRow(r)?.LastCellNum ?? 0) - 1);
            grid.BeginUpdate();
            grid.RowCount = 0;
            grid.RowCount = Math.Max(0, sheet.LastRowNum);
            grid.ColCount = lastCol;
            for (int c = 0; c <= lastCol; c++) grid.Cols.Size[c] = (int)Math.Max(5, sheet.GetColumnWidth(c) * 7 / 256);
            for (int r = 0; r <= sheet.LastRowNum; r++)
            {
                var row = sheet.GetRow(r);
                if (row == null) continue;
                foreach (var cell in row.Cells)
                {
                    var style = grid.StyleAt(r, cell.ColumnIndex);
                    style.Text = formatter.FormatCellValue(cell);
                    var cs = cell.CellStyle;
                    if (cs == null) continue;
                    // Only bold, italic and a solid fill colour are read back from a cell's style
                    // here. Font face, size, alignment and borders stay as they were in the grid,
                    // whereas Syncfusion's import takes them over too.
                    var font = cs.GetFont(book);
                    style.Font.Bold = font.IsBold;
                    style.Font.Italic = font.IsItalic;
                    if (cs.FillPattern == FillPattern.SolidForeground && cs.FillForegroundColorColor is IColor color && color.RGB != null && color.RGB.Length >= 3)
                        style.BackColor = Color.FromArgb(color.RGB[0], color.RGB[1], color.RGB[2]);
                }
            }
            grid.EndUpdate();
        }
    }
}

namespace Syncfusion.Pdf.Graphics
{
    /// <summary>
    /// Only Top and Left exist in this stub, and ExportToPdf reuses Left for the right margin and
    /// Top for the bottom. Syncfusion's PdfMargins also has its own Right and Bottom.
    /// </summary>
    public class PdfMargins
    {
        public float Top { get; set; } = 40;
        public float Left { get; set; } = 40;
    }
}

namespace Syncfusion.GridHelperClasses
{
    /// <summary>Writes the grid's shown cells as a table on A4 pages, with the header row on every page.</summary>
    public class GridPDFConverter
    {
        public bool ShowHeader { get; set; } = true;
        public bool ShowFooter { get; set; } = true;
        public Syncfusion.Pdf.Graphics.PdfMargins Margins { get; } = new Syncfusion.Pdf.Graphics.PdfMargins();

        public void ExportToPdf(string fileName, GridControl grid)
        {
            SheetFontResolver.Install();
            var sheet = new GridSheet(grid, true);
            var document = new PdfSharp.Pdf.PdfDocument();
            document.Info.Title = Path.GetFileNameWithoutExtension(fileName);
            // Mono's deflate gives streams whose checksum readers reject, so the PDF is written uncompressed.
            document.Options.NoCompression = true;
            document.Options.CompressContentStreams = false;
            var probe = document.AddPage();
            double width = probe.Width.Point - 2 * Margins.Left, height = probe.Height.Point - 2 * Margins.Top - 20;
            double scale = Math.Min(0.75, width / Math.Max(1, sheet.TotalWidth));
            var pages = sheet.Pages(height, scale);
            var lineColor = XColors.DarkGray;
            for (int p = 0; p < pages.Count; p++)
            {
                var page = p == 0 ? probe : document.AddPage();
                using (var gfx = XGraphics.FromPdfPage(page))
                {
                    var fonts = new Dictionary<string, XFont>();
                    if (ShowHeader) gfx.DrawString(document.Info.Title, new XFont("Sans", 9), XBrushes.Black, Margins.Left, Margins.Top - 8);
                    sheet.DrawPage(pages[p].Item1, pages[p].Item2, Margins.Left, Margins.Top, scale,
                        (color, x, y, w, h) => gfx.DrawRectangle(new XSolidBrush(XColor.FromArgb(color.ToArgb())), x, y, w, h),
                        (text, style, x, y, w, h) =>
                        {
                            if (text.Length == 0) return;
                            var f = style.Font;
                            string key = f.Facename + f.Size + f.Bold + f.Italic;
                            if (!fonts.TryGetValue(key, out var font))
                                fonts[key] = font = new XFont(f.Facename, Math.Max(4, f.Size * scale / 0.75), (f.Bold ? XFontStyleEx.Bold : 0) | (f.Italic ? XFontStyleEx.Italic : 0));
                            var format = new XStringFormat
                            {
                                Alignment = style.HorizontalAlignment == GridHorizontalAlignment.Center ? XStringAlignment.Center : style.HorizontalAlignment == GridHorizontalAlignment.Right ? XStringAlignment.Far : XStringAlignment.Near,
                                LineAlignment = XLineAlignment.Center
                            };
                            var color = style.TextColor.IsEmpty ? Color.Black : style.TextColor;
                            gfx.DrawString(text.Replace("\r", "").Replace("\n", " "), font, new XSolidBrush(XColor.FromArgb(color.ToArgb())), new XRect(x + 2, y, Math.Max(1, w - 4), h), format);
                        },
                        (x, y, w, h) => gfx.DrawRectangle(new XPen(lineColor, 0.5), x, y, w, h));
                    if (ShowFooter) gfx.DrawString($"{p + 1} / {pages.Count}", new XFont("Sans", 8), XBrushes.Black, page.Width.Point / 2, page.Height.Point - Margins.Top / 2, XStringFormats.Center);
                }
            }
            document.Save(fileName);
        }
    }

    /// <summary>PDFsharp finds no system fonts off Windows: every family is drawn in DejaVu Sans (Arial on Windows).</summary>
    internal class SheetFontResolver : IFontResolver
    {
        static bool installed;
        internal static void Install()
        {
            if (installed) return;
            installed = true;
            if (GlobalFontSettings.FontResolver == null) GlobalFontSettings.FontResolver = new SheetFontResolver();
        }

        static string FontFile(bool bold, bool italic)
        {
            string windows = Environment.GetFolderPath(Environment.SpecialFolder.Fonts);
            string[] names = Path.DirectorySeparatorChar == '\\'
                ? new[] { Path.Combine(windows, bold ? (italic ? "arialbi.ttf" : "arialbd.ttf") : (italic ? "ariali.ttf" : "arial.ttf")) }
                : new[] { "/usr/share/fonts/truetype/dejavu/DejaVuSans" + (bold ? (italic ? "-BoldOblique" : "-Bold") : (italic ? "-Oblique" : "")) + ".ttf" };
            return File.Exists(names[0]) ? names[0] : null;
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            if (FontFile(bold, italic) != null) return new FontResolverInfo((bold ? "B" : "") + (italic ? "I" : "") + "|sheet");
            if (FontFile(bold, false) != null) return new FontResolverInfo((bold ? "B" : "") + "|sheet", false, italic);
            return new FontResolverInfo("|sheet", bold, italic);
        }

        public byte[] GetFont(string faceName)
        {
            string file = FontFile(faceName.Contains("B"), faceName.StartsWith("I") || faceName.StartsWith("BI"));
            if (file == null) throw new FileNotFoundException("No TrueType font for PDF export; install fonts-dejavu-core.");
            return File.ReadAllBytes(file);
        }
    }

    /// <summary>Writes the grid's shown cells as an RTF table, which Word opens.</summary>
    public class GridWordConverter
    {
        public void GridToWord(string fileName, GridControl grid)
        {
            var sheet = new GridSheet(grid, true);
            var document = new MigraDoc.DocumentObjectModel.Document();
            var section = document.AddSection();
            var table = section.AddTable();
            table.Borders.Width = 0.5;
            double scale = Math.Min(0.75, 480 / Math.Max(1, sheet.TotalWidth));
            foreach (int c in sheet.Cols) table.AddColumn(MigraDoc.DocumentObjectModel.Unit.FromPoint(sheet.Width(c) * scale));
            for (int r = 0; r <= sheet.Rows; r++)
            {
                var row = table.AddRow();
                if (r == 0) row.HeadingFormat = true;
                for (int i = 0; i < sheet.Cols.Count; i++)
                {
                    var style = sheet.Style(r, sheet.Cols[i]);
                    var paragraph = row.Cells[i].AddParagraph(GridSheet.Text(style));
                    paragraph.Format.Font.Bold = style.Font.Bold;
                    paragraph.Format.Font.Italic = style.Font.Italic;
                    paragraph.Format.Font.Size = Math.Max(4, style.Font.Size);
                    paragraph.Format.Alignment = style.HorizontalAlignment == GridHorizontalAlignment.Center ? MigraDoc.DocumentObjectModel.ParagraphAlignment.Center
                        : style.HorizontalAlignment == GridHorizontalAlignment.Right ? MigraDoc.DocumentObjectModel.ParagraphAlignment.Right : MigraDoc.DocumentObjectModel.ParagraphAlignment.Left;
                    var back = style.BackColor;
                    if (!back.IsEmpty && back.ToArgb() != Color.White.ToArgb())
                        row.Cells[i].Shading.Color = MigraDoc.DocumentObjectModel.Color.FromArgb(255, back.R, back.G, back.B);
                }
            }
            // The output is RTF whatever the file name's extension is. Syncfusion's
            // GridWordConverter writes a Word document.
            new MigraDoc.RtfRendering.RtfDocumentRenderer().Render(document, fileName, Path.GetDirectoryName(Path.GetFullPath(fileName)));
        }
    }

    /// <summary>Prints the grid's shown cells page by page, under the header text and above the footer text.</summary>
    public class GridPrintDocumentAdv : PrintDocument
    {
        readonly GridControl grid;
        readonly PrintController printer;
        GridSheet sheet;
        List<(int, int)> pages;
        int page, last;
        double scale;

        public GridPrintDocumentAdv(GridControl grid) { this.grid = grid; printer = PrintController; }
        public int HeaderHeight { get; set; }
        public int FooterHeight { get; set; }
        public GridStyleInfo HeaderPrintStyleInfo { get; } = new GridStyleInfo();
        public GridStyleInfo FooterPrintStyleInfo { get; } = new GridStyleInfo();

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            sheet = new GridSheet(grid, true);
            page = 0;
            pages = null;
            base.OnBeginPrint(e);
        }

        protected override void OnEndPrint(PrintEventArgs e)
        {
            // Mono's print preview leaves its own controller on the document; once the preview is drawn,
            // the document prints to the printer again.
            if (PrintController.IsPreview) System.Threading.SynchronizationContext.Current?.Post(_ => PrintController = printer, null);
            base.OnEndPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            var g = e.Graphics;
            var bounds = e.MarginBounds;
            // Mono places text on a printer's page in points whatever the page unit, so a printed page is drawn
            // in points scaled to hundredths of an inch, like the preview.
            if (!PrintController.IsPreview) { g.PageUnit = GraphicsUnit.Point; g.ScaleTransform(0.72f, 0.72f); }
            if (pages == null)
            {
                scale = Math.Min(1, bounds.Width / Math.Max(1, sheet.TotalWidth));
                pages = sheet.Pages(bounds.Height - HeaderHeight - FooterHeight, scale);
                // The page range is known once the pages are laid out; "Pages" prints only the chosen ones.
                PrinterSettings.MaximumPage = pages.Count;
                if (PrinterSettings.PrintRange == PrintRange.SomePages)
                {
                    last = Math.Min(PrinterSettings.ToPage, pages.Count);
                    page = Math.Max(0, Math.Min(PrinterSettings.FromPage, last) - 1);
                }
                else PrinterSettings.ToPage = last = pages.Count;
            }
            PrintText(g, HeaderPrintStyleInfo, new Rectangle(bounds.Left, bounds.Top, bounds.Width, HeaderHeight));
            PrintText(g, FooterPrintStyleInfo, new Rectangle(bounds.Left, bounds.Bottom - FooterHeight, bounds.Width, FooterHeight));
            var fonts = new Dictionary<string, Font>();
            using (var pen = new Pen(Color.DarkGray))
                sheet.DrawPage(pages[page].Item1, pages[page].Item2, bounds.Left, bounds.Top + HeaderHeight, scale,
                    (color, x, y, w, h) => { using (var b = new SolidBrush(color)) g.FillRectangle(b, (float)x, (float)y, (float)w, (float)h); },
                    (text, style, x, y, w, h) =>
                    {
                        if (text.Length == 0) return;
                        var f = style.Font;
                        string key = f.Facename + f.Size + f.FontStyle;
                        // A screen pixel (1/96 inch) is printed as 1/100 inch, so the text shrinks with the columns by 96/100.
                        if (!fonts.TryGetValue(key, out var font)) fonts[key] = font = new Font(f.Facename, (float)Math.Max(4, f.Size * scale * 0.96), f.FontStyle);
                        DrawString(g, text, font, style, new RectangleF((float)x + 2, (float)y, (float)Math.Max(1, w - 4), (float)h));
                    },
                    (x, y, w, h) => g.DrawRectangle(pen, (float)x, (float)y, (float)w, (float)h), true);
            foreach (var font in fonts.Values) font.Dispose();
            page++;
            e.HasMorePages = page < last;
            if (!e.HasMorePages) { page = 0; pages = null; }
            base.OnPrintPage(e);
        }

        static void PrintText(Graphics g, GridStyleInfo style, Rectangle rect)
        {
            if (rect.Height <= 0 || style.Text.Length == 0) return;
            using (var font = new Font(style.Font.Facename, style.Font.Size, style.Font.FontStyle))
                DrawString(g, style.Text, font, style, rect);
        }

        static void DrawString(Graphics g, string text, Font font, GridStyleInfo style, RectangleF rect)
        {
            using (var brush = new SolidBrush(style.TextColor.IsEmpty ? Color.Black : style.TextColor))
            using (var format = new StringFormat { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter })
            {
                format.Alignment = style.HorizontalAlignment == GridHorizontalAlignment.Center ? StringAlignment.Center
                    : style.HorizontalAlignment == GridHorizontalAlignment.Right ? StringAlignment.Far : StringAlignment.Near;
                g.DrawString(text, font, brush, rect, format);
            }
        }
    }
}
