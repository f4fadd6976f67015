// STAND-IN: the Excel object model (Office interop assembly Microsoft.Office.Interop.Excel and the
// Excel application behind it), which this machine can't have. Only the members that the program
// calls (GeoVIS/ReportChanges.7.vb, RC_ExportChanges) are here, written from those calls. The
// workbook lives in memory; SaveAs writes it as an .xls file through NPOI. There is no COM:
// VB's CreateObject("Excel.Application") finds Application by its ProgId in this .dll beside the
// program. There is no window, so Visible and UserControl only keep their values.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
	public enum XlVAlign { xlVAlignCenter }
	public enum XlHAlign { xlHAlignGeneral, xlHAlignCenter }
	public enum XlBorderWeight { xlThin }
	public enum XlSaveAsAccessMode { xlNoChange }

	[ProgId("Excel.Application")]
	public class Application
	{
		public bool Visible { get; set; }
		public bool DisplayAlerts { get; set; } = true;
		public bool UserControl { get; set; }
		public Workbooks Workbooks { get; } = new Workbooks();
	}

	public class Workbooks
	{
		/// <summary>A new workbook with one empty sheet, Sheet1, active.</summary>
		public Workbook Add(object Template = null)
		{
			return new Workbook();
		}
	}

	public class Workbook
	{
		internal readonly List<Worksheet> List = new List<Worksheet>();
		internal int SheetsMade;

		public Workbook()
		{
			Worksheets = new Sheets(this);
			ActiveSheet = Worksheets.Add();
		}

		public Sheets Worksheets { get; }
		public Worksheet ActiveSheet { get; internal set; }

		/// <summary>Writes the sheets, in their order, to Filename as an .xls workbook. The program
		/// passes Missing for every other argument but AccessMode, which asks for no change.</summary>
		public void SaveAs(string Filename, object FileFormat, object Password, object WriteResPassword,
			object ReadOnlyRecommended, object CreateBackup, XlSaveAsAccessMode AccessMode,
			object ConflictResolution, object AddToMru, object TextCodepage, object TextVisualLayout)
		{
			var book = new HSSFWorkbook();
			var styles = new Dictionary<(bool, bool, int?, int?, XlVAlign?, XlHAlign?, string), ICellStyle>();
			foreach (var ws in List)
			{
				var sheet = book.CreateSheet(ws.Name);
				foreach (var pair in ws.CellMap)
				{
					var row = sheet.GetRow(pair.Key.Item1 - 1) ?? sheet.CreateRow(pair.Key.Item1 - 1);
					var cell = row.CreateCell(pair.Key.Item2 - 1);
					var v = pair.Value.Value;
					if (v is string s) cell.SetCellValue(s);
					else if (v is bool b) cell.SetCellValue(b);
					else if (v != null) cell.SetCellValue(System.Convert.ToDouble(v));
					// Cells of equal format share one style (an .xls holds about 4000 at most).
					if (!styles.TryGetValue(pair.Value.StyleKey, out var style))
						styles[pair.Value.StyleKey] = style = pair.Value.MakeStyle(book);
					cell.CellStyle = style;
				}
				foreach (var col in ws.AutoFitColumns) sheet.AutoSizeColumn(col - 1);
			}
			using (var file = File.Create(Filename)) book.Write(file);
		}
	}

	public class Sheets
	{
		private readonly Workbook book;

		internal Sheets(Workbook book)
		{
			this.book = book;
		}

		public int Count => book.List.Count;

		/// <summary>A new sheet, named SheetN, put before the active sheet and made active. The
		/// program passes no argument.</summary>
		public Worksheet Add(object Before = null, object After = null, object Count = null, object Type = null)
		{
			var ws = new Worksheet(book) { Name = "Sheet" + ++book.SheetsMade };
			book.List.Insert(book.ActiveSheet == null ? 0 : book.List.IndexOf(book.ActiveSheet), ws);
			book.ActiveSheet = ws;
			return ws;
		}
	}

	public class Worksheet
	{
		private readonly Workbook book;
		internal readonly Dictionary<(int, int), Cell> CellMap = new Dictionary<(int, int), Cell>();
		internal readonly SortedSet<int> AutoFitColumns = new SortedSet<int>();

		internal Worksheet(Workbook book)
		{
			this.book = book;
		}

		public string Name { get; set; }

		/// <summary>All cells of the sheet (65536 rows, 256 columns in an .xls).</summary>
		public Range Cells => new Range(this, 1, 1, 65536, 256);

		/// <summary>The block from Cell1 to Cell2.</summary>
		public Range Range(Range Cell1, Range Cell2)
		{
			return new Range(this, System.Math.Min(Cell1.Row1, Cell2.Row1), System.Math.Min(Cell1.Col1, Cell2.Col1),
				System.Math.Max(Cell1.Row2, Cell2.Row2), System.Math.Max(Cell1.Col2, Cell2.Col2));
		}

		/// <summary>Removes the sheet; if it was active, the next one (else the one before) becomes active.</summary>
		public void Delete()
		{
			int at = book.List.IndexOf(this);
			book.List.RemoveAt(at);
			if (book.ActiveSheet == this) book.ActiveSheet = book.List[System.Math.Min(at, book.List.Count - 1)];
		}

		internal Cell CellAt(int row, int col)
		{
			if (!CellMap.TryGetValue((row, col), out var cell)) CellMap[(row, col)] = cell = new Cell();
			return cell;
		}
	}

	/// <summary>A cell's value and format.</summary>
	internal class Cell
	{
		public object Value;
		public bool Bold, Border;
		public int? FontColor, Fill;
		public XlVAlign? VAlign;
		public XlHAlign? HAlign;
		public string Format;

		public (bool, bool, int?, int?, XlVAlign?, XlHAlign?, string) StyleKey => (Bold, Border, FontColor, Fill, VAlign, HAlign, Format);

		/// <summary>An .xls style for this format. Excel's ColorIndex n is palette entry n, index n + 7 in the file.</summary>
		public ICellStyle MakeStyle(HSSFWorkbook book)
		{
			var style = book.CreateCellStyle();
			var font = book.CreateFont();
			font.IsBold = Bold;
			if (FontColor != null) font.Color = (short)(FontColor + 7);
			style.SetFont(font);
			if (Fill != null)
			{
				style.FillForegroundColor = (short)(Fill + 7);
				style.FillPattern = FillPattern.SolidForeground;
			}
			if (VAlign == XlVAlign.xlVAlignCenter) style.VerticalAlignment = VerticalAlignment.Center;
			if (HAlign == XlHAlign.xlHAlignCenter) style.Alignment = HorizontalAlignment.Center;
			if (Border) style.BorderTop = style.BorderBottom = style.BorderLeft = style.BorderRight = BorderStyle.Thin;
			if (Format != null) style.DataFormat = book.CreateDataFormat().GetFormat(Format);
			return style;
		}
	}

	/// <summary>A block of cells, rows Row1..Row2 and columns Col1..Col2 (from 1).</summary>
	public class Range
	{
		private readonly Worksheet sheet;
		internal readonly int Row1, Col1, Row2, Col2;

		internal Range(Worksheet sheet, int row1, int col1, int row2, int col2)
		{
			this.sheet = sheet;
			Row1 = row1; Col1 = col1; Row2 = row2; Col2 = col2;
		}

		internal IEnumerable<Cell> Each() =>
			from r in Enumerable.Range(Row1, Row2 - Row1 + 1)
			from c in Enumerable.Range(Col1, Col2 - Col1 + 1)
			select sheet.CellAt(r, c);

		/// <summary>The cell at RowIndex, ColumnIndex counted from the block's top left cell.</summary>
		public Range this[int RowIndex, int ColumnIndex] =>
			new Range(sheet, Row1 + RowIndex - 1, Col1 + ColumnIndex - 1, Row1 + RowIndex - 1, Col1 + ColumnIndex - 1);

		/// <summary>The top left cell's value; setting it sets every cell of the block.</summary>
		public object Value
		{
			get => sheet.CellAt(Row1, Col1).Value;
			set { foreach (var c in Each()) c.Value = value; }
		}

		public Font Font => new Font(this);
		public Interior Interior => new Interior(this);
		public Borders Borders => new Borders(this);
		public XlVAlign VerticalAlignment { set { foreach (var c in Each()) c.VAlign = value; } }
		public XlHAlign HorizontalAlignment { set { foreach (var c in Each()) c.HAlign = value; } }
		public string NumberFormat { set { foreach (var c in Each()) c.Format = value; } }

		/// <summary>The whole columns of the block.</summary>
		public Range EntireColumn => new Range(sheet, 1, Col1, 65536, Col2);

		/// <summary>Marks the block's columns to be fitted to their contents when the workbook is saved.</summary>
		public void AutoFit()
		{
			for (int c = Col1; c <= Col2; c++) sheet.AutoFitColumns.Add(c);
		}
	}

	public class Font
	{
		private readonly Range range;
		internal Font(Range range) { this.range = range; }
		public bool Bold { set { foreach (var c in range.Each()) c.Bold = value; } }
		public int ColorIndex { set { foreach (var c in range.Each()) c.FontColor = value; } }
	}

	public class Interior
	{
		private readonly Range range;
		internal Interior(Range range) { this.range = range; }
		public int ColorIndex { set { foreach (var c in range.Each()) c.Fill = value; } }
	}

	public class Borders
	{
		private readonly Range range;
		internal Borders(Range range) { this.range = range; }
		/// <summary>Thin lines around every cell of the block.</summary>
		public XlBorderWeight Weight { set { foreach (var c in range.Each()) c.Border = true; } }
	}
}
