// STAND-IN: the Velmelin3base legend ActiveX control (CLSID 50A39153-511B-4589-8CB1-2E68A0E0909A),
// the engine that reads VELMELIN3 land-cover legends and draws their class trees. It holds which
// legend file is loaded, not its content: the queries answer "" (nothing held), and the Bmp* and
// Plain* calls write a blank image or an empty text file where they are told, so that the forms
// that open those files work. Every call returns 1 when done and 0 when not.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using ObteRia;

namespace ActiveXStandIns
{
	[Guid("50A39153-511B-4589-8CB1-2E68A0E0909A")]
	public class Velmelin3baseStandIn : _DVelmelin3base, IConnectionPointContainer
	{
		private readonly ConnectionPoints points = new ConnectionPoints();
		private string legend;

		public Velmelin3baseStandIn()
		{
			points.Add<_DVelmelin3baseEvents>();
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { points.FindConnectionPoint(ref riid, out ppCP); }
		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { points.EnumConnectionPoints(out ppEnum); }

		public int LegendLoad(string LegendFilePath)
		{
			if (!File.Exists(LegendFilePath)) return 0;
			legend = LegendFilePath;
			return 1;
		}

		public int LegendUnload()
		{
			if (legend == null) return 0;
			legend = null;
			return 1;
		}

		public string Read(string Query) { return ""; }
		public string Explore(string Query) { return ""; }
		public string FindFirst(string PropertyName, string PropertyValue, string Query) { return ""; }
		public string FindAll(string PropertyName, string PropertyValue, string Query) { return ""; }
		public string Tree(string Query) { return ""; }
		public string TreePath(string Query) { return ""; }
		public string TreeValues(string Query) { return ""; }
		public string DotTree(string Query) { return ""; }
		public string DotTreeValues(string Query) { return ""; }
		public string DotClasses(string Query) { return ""; }
		public string LegendRead(string LegendFilePath, string Query) { return ""; }

		public int BmpTree(string Query, string FilePathBMP) { return Bitmap(FilePathBMP); }
		public int BmpTreeValues(string Query, string FilePathBMP) { return Bitmap(FilePathBMP); }
		public int BmpTreeModified(string Query, string FilePathBMP, string ModifyString) { return Bitmap(FilePathBMP); }
		public int BmpTreeValuesModified(string Query, string FilePathBMP, string ModifyString) { return Bitmap(FilePathBMP); }
		public int BmpClasses(string Query, string FilePathBMP) { return Bitmap(FilePathBMP); }
		public int PlainTree(string Query, string FilePathTXT) { return Text(FilePathTXT); }
		public int PlainTreeValues(string Query, string FilePathTXT) { return Text(FilePathTXT); }
		public int PlainTreeModified(string Query, string FilePathTXT, string ModifyString) { return Text(FilePathTXT); }
		public int PlainTreeValuesModified(string Query, string FilePathTXT, string ModifyString) { return Text(FilePathTXT); }
		public int PlainClasses(string Query, string FilePathTXT) { return Text(FilePathTXT); }

		private static int Bitmap(string path)
		{
			if (string.IsNullOrEmpty(path)) return 0;
			using (var bmp = new Bitmap(320, 240))
			{
				using (Graphics g = Graphics.FromImage(bmp)) g.Clear(Color.White);
				bmp.Save(path, ImageFormat.Bmp);
			}
			return 1;
		}

		private static int Text(string path)
		{
			if (string.IsNullOrEmpty(path)) return 0;
			File.WriteAllText(path, "");
			return 1;
		}
	}
}
