using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using AxIMAGEVIEWERLib;
using AxObteRia;
using AxTNXEDITORLib;
using Xunit;

namespace WrapperTests
{
	/// <summary>The wrappers on a shown form reach the stand-ins of stubs/ActiveX, and their events come back.</summary>
	public class StandInTests : IDisposable
	{
		private readonly Form form = new Form();
		private readonly string dir = Path.Combine(Path.GetTempPath(), "wrappertests-" + Guid.NewGuid().ToString("N"));

		public StandInTests()
		{
			Directory.CreateDirectory(dir);
		}

		public void Dispose()
		{
			form.Dispose();
			Directory.Delete(dir, true);
		}

		/// <summary>Adds the controls as the designer does (BeginInit, Controls.Add, EndInit) and shows the form.</summary>
		private void Show(params Control[] controls)
		{
			foreach (Control c in controls)
			{
				((ISupportInitialize)c).BeginInit();
				c.Size = new Size(200, 100);
				form.Controls.Add(c);
				((ISupportInitialize)c).EndInit();
			}
			form.Show();
			Application.DoEvents();
		}

		[Fact]
		public void FormWithTheThreeControlsShows()
		{
			Show(new AxTNxeditor(), new AxImageViewer(), new AxVelmelin3base());
			Assert.True(form.Visible);
		}

		[Fact]
		public void EditorLoadsSelectsAndSavesAShapefileTheTestWrote()
		{
			var editor = new AxTNxeditor();
			Show(editor);
			string shp = WriteSquares(Path.Combine(dir, "squares.shp"), "A", "B", "B");

			Assert.True(editor.TNLexecute("THEME_NEW |Main Layer| 9999"));
			Assert.True(editor.TNLexecute("THEME_LOADSHAPE |Main Layer| |" + shp + "| POLYGON"));
			Assert.False(editor.TNLexecute("THEME_LOADSHAPE |Main Layer| |" + Path.Combine(dir, "none.shp") + "| POLYGON"));
			Assert.Equal("3", editor.TNLrequest("THEME_NUMPOLYGONS |Main Layer|"));
			Assert.Equal("CODE", editor.TNLrequest("THEME_ATTRIBUTE_NAMES |Main Layer| POLYGON"));
			Assert.Equal("0 0 5 1", editor.TNLrequest("THEME_EXTENT |Main Layer|"));

			editor.TNLexecute("THEME_SELECTION_BYVALUE |Main Layer| POLYGON CODE = B");
			Assert.Equal("2,3", editor.TNLrequest("THEME_SELECTED_FEATUREID |Main Layer| POLYGON"));
			editor.TNLexecute("THEME_ATTRIBSET |Main Layer| POLYGON CODE C ONLYSELECTED");
			editor.TNLexecute("THEME_SAVESHAPE |Main Layer| |" + Path.Combine(dir, "saved.shp") + "| POLYGON ONLYSELECTED");
			Assert.Equal("1", editor.TNLrequest("PROJECT_MODIFIED"));

			editor.TNLexecute("THEME_NEW Copy");
			editor.TNLexecute("THEME_LOADSHAPE Copy |" + Path.Combine(dir, "saved.shp") + "| POLYGON");
			editor.TNLexecute("THEME_MOVEFIRST Copy POLYGON");
			var codes = new List<string>();
			while (editor.TNLrequest("THEME_CURRENT_ISVALID Copy POLYGON") == "1")
			{
				codes.Add(editor.TNLrequest("THEME_GET_ATTRIBUTE Copy POLYGON CODE"));
				editor.TNLexecute("THEME_MOVENEXT Copy POLYGON");
			}
			Assert.Equal(new[] { "C", "C" }, codes);
		}

		[Fact]
		public void EditorEventsReachTheWrapperHandlersWithTheirArguments()
		{
			var editor = new AxTNxeditor();
			Show(editor);
			var messages = new List<string>();
			_DTNxeditorEvents_ExtentChangeEvent extent = null;
			editor.MessageChange += (s, e) => messages.Add(e.strMessage);
			editor.ExtentChange += (s, e) => extent = e;

			editor.TNLexecute("THEME_RENAME Theme1 |Main Layer|");
			editor.TNLexecute("ZOOM_WINDOW 10 20 30 60 0");

			Assert.Contains("activex_connector_fire_event 11 Theme1\n" + "Main Layer", messages);
			Assert.Equal(new[] { 10.0, 20, 30, 60 }, new[] { extent.xmin, extent.ymin, extent.xmax, extent.ymax });
			Assert.Equal(" 10 20 30 60", editor.TNLrequest("ZOOM_CURREXTREME"));
		}

		[Fact]
		public void ImageViewerKeepsItsZoomHistory()
		{
			var viewer = new AxImageViewer();
			Show(viewer);
			string png = Path.Combine(dir, "image.png");
			using (var bmp = new Bitmap(40, 20)) bmp.Save(png);
			var zooms = new List<double>();
			viewer.ZoomChanged += (s, e) => zooms.Add(e.xmax - e.xmin);

			Assert.True(viewer.ImageLoad(png));
			viewer.ZoomIn();
			Assert.True(viewer.ZoomPreviousIsAvailable());
			Assert.False(viewer.ZoomNextIsAvailable());
			viewer.ZoomPrevious();
			Assert.False(viewer.ZoomPreviousIsAvailable());
			Assert.True(viewer.ZoomNextIsAvailable());
			Assert.Equal(new[] { 40.0, 20, 40 }, zooms);
		}

		/// <summary>Writes unit squares side by side (x = 0, 2, 4 ...) as a polygon shapefile with a CODE field.</summary>
		private static string WriteSquares(string shp, params string[] codes)
		{
			Func<int, byte[]> be = v => BitConverter.GetBytes(System.Net.IPAddress.HostToNetworkOrder(v));
			Func<int, byte[]> header = words => be(9994).Concat(new byte[20]).Concat(be(words)).Concat(BitConverter.GetBytes(1000))
				.Concat(BitConverter.GetBytes(5)).Concat(new[] { 0.0, 0, codes.Length * 2 - 1, 1 }.SelectMany(BitConverter.GetBytes)).Concat(new byte[32]).ToArray();
			var records = codes.Select((c, i) => BitConverter.GetBytes(5).Concat(new double[] { 2 * i, 0, 2 * i + 1, 1 }.SelectMany(BitConverter.GetBytes))
				.Concat(BitConverter.GetBytes(1)).Concat(BitConverter.GetBytes(5)).Concat(BitConverter.GetBytes(0))
				.Concat(new double[] { 2 * i, 0, 2 * i, 1, 2 * i + 1, 1, 2 * i + 1, 0, 2 * i, 0 }.SelectMany(BitConverter.GetBytes)).ToArray()).ToList();
			File.WriteAllBytes(shp, header(50 + records.Sum(r => 4 + r.Length / 2))
				.Concat(records.SelectMany((r, i) => be(i + 1).Concat(be(r.Length / 2)).Concat(r))).ToArray());
			File.WriteAllBytes(Path.ChangeExtension(shp, ".shx"), header(50 + 4 * codes.Length)
				.Concat(records.SelectMany((r, i) => be(50 + i * (4 + r.Length / 2)).Concat(be(r.Length / 2)))).ToArray());
			byte[] dbf = new byte[] { 3, 124, 1, 1 }.Concat(BitConverter.GetBytes(codes.Length)).Concat(BitConverter.GetBytes((short)65))
				.Concat(BitConverter.GetBytes((short)2)).Concat(new byte[20]).Concat(Encoding.ASCII.GetBytes("CODE\0\0\0\0\0\0\0C"))
				.Concat(new byte[4]).Concat(new byte[] { 1, 0 }).Concat(new byte[14]).Concat(new byte[] { 0x0D })
				.Concat(codes.SelectMany(c => Encoding.ASCII.GetBytes(" " + c))).Concat(new byte[] { 0x1A }).ToArray();
			File.WriteAllBytes(Path.ChangeExtension(shp, ".dbf"), dbf);
			return shp;
		}
	}
}
