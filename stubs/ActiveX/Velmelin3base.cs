// STAND-IN: the Velmelin3base legend ActiveX control (CLSID 50A39153-511B-4589-8CB1-2E68A0E0909A),
// the engine that reads VELMELIN3 land-cover legends and draws their class trees. It reads a
// .velmelin legend in a plain text form of its own, answers the queries the program makes on it,
// and writes the class trees the graphs show as text (Plain*) or as that text drawn on a bitmap
// (Bmp*). Every call that acts returns 1 when done and 0 when not.
//
// The plain .velmelin form: one "PATH=VALUE" line per property; PATH is a dotted path of names,
// case ignored; blank lines and lines starting with # are skipped. What the program reads:
//   name=Forest legend                         legend name (LegendRead "name"; also description, author, uuid)
//   LC_LandCoverClass.A1.map_code=A1           the classes (Read "LC_LandCoverClass" lists A1, ...)
//   elements.A1.name=Trees                     name/description/UUID/ID of class A1 (Read "elements.A1.name")
//   elements.A1.description=Closed trees       (LegendRead "elements" counts the classes)
//   LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.name=Main layer    structure of a class, whose
//   LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.LC_Stratum_uuid.s1.elements_uuid.e1.name=Trees
//                                              basic objects the class modifiers edit
//   LC_MixedClasses.M1.map_code=M1             mixed classes, their components and shares:
//   LC_MixedClasses.M1.name=Trees and shrubs
//   LC_MixedClasses.M1.elements.A1.percentage.min=60    (also .max, .map_code, .uuid, .name)
// A query answers the value of its path; a path with no value answers the names found right
// under it, one per line (separated by LF) in the order of the file; an unknown path answers "".
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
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
		private List<KeyValuePair<string, string>> lines = new List<KeyValuePair<string, string>>();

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
			lines = ReadLegend(LegendFilePath);
			return 1;
		}

		public int LegendUnload()
		{
			if (legend == null) return 0;
			legend = null;
			lines = new List<KeyValuePair<string, string>>();
			return 1;
		}

		public string Read(string Query) { return Answer(lines, Query); }
		public string Explore(string Query) { return ""; }
		public string FindFirst(string PropertyName, string PropertyValue, string Query) { return ""; }
		public string FindAll(string PropertyName, string PropertyValue, string Query) { return ""; }
		public string Tree(string Query) { return ""; }
		public string TreePath(string Query) { return ""; }
		public string TreeValues(string Query) { return ""; }
		public string DotTree(string Query) { return ""; }
		public string DotTreeValues(string Query) { return ""; }
		public string DotClasses(string Query) { return ""; }
		public string LegendRead(string LegendFilePath, string Query) { return File.Exists(LegendFilePath) ? Answer(ReadLegend(LegendFilePath), Query) : ""; }

		public int BmpTree(string Query, string FilePathBMP) { return Bitmap(FilePathBMP, new string[0]); }
		public int BmpTreeValues(string Query, string FilePathBMP) { return Bitmap(FilePathBMP, Values(Query, null)); }
		public int BmpTreeModified(string Query, string FilePathBMP, string ModifyString) { return Bitmap(FilePathBMP, new string[0]); }
		public int BmpTreeValuesModified(string Query, string FilePathBMP, string ModifyString) { return Bitmap(FilePathBMP, Values(Query, ModifyString)); }
		public int BmpClasses(string Query, string FilePathBMP) { return Bitmap(FilePathBMP, new string[0]); }
		public int PlainTree(string Query, string FilePathTXT) { return Text(FilePathTXT, new string[0]); }
		public int PlainTreeValues(string Query, string FilePathTXT) { return Text(FilePathTXT, Values(Query, null)); }
		public int PlainTreeModified(string Query, string FilePathTXT, string ModifyString) { return Text(FilePathTXT, new string[0]); }
		public int PlainTreeValuesModified(string Query, string FilePathTXT, string ModifyString) { return Text(FilePathTXT, Values(Query, ModifyString)); }
		public int PlainClasses(string Query, string FilePathTXT) { return Text(FilePathTXT, new string[0]); }

		private static List<KeyValuePair<string, string>> ReadLegend(string path)
		{
			return File.ReadAllLines(path).Select(l => l.Trim()).Where(l => l.Contains("=") && !l.StartsWith("#"))
				.Select(l => new KeyValuePair<string, string>(l.Substring(0, l.IndexOf('=')).Trim(), l.Substring(l.IndexOf('=') + 1).Trim())).ToList();
		}

		private static string Answer(List<KeyValuePair<string, string>> legendLines, string query)
		{
			query = (query ?? "").Trim();
			foreach (var p in legendLines)
				if (string.Equals(p.Key, query, StringComparison.OrdinalIgnoreCase)) return p.Value;
			string prefix = query == "" ? "" : query + ".";
			return string.Join("\n", legendLines.Where(p => p.Key.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) && p.Key.Length > prefix.Length)
				.Select(p => p.Key.Substring(prefix.Length).Split('.')[0]).Distinct(StringComparer.OrdinalIgnoreCase));
		}

		/// <summary>The lines of the loaded legend under the query (all for an empty one), then the modification asked.</summary>
		private string[] Values(string query, string modify)
		{
			string prefix = string.IsNullOrEmpty(query) ? "" : query + ".";
			var tree = lines.Where(p => prefix == "" || p.Key.StartsWith(prefix, StringComparison.OrdinalIgnoreCase)).Select(p => p.Key + " = " + p.Value);
			return string.IsNullOrEmpty(modify) ? tree.ToArray() : tree.Concat(new[] { "modified: " + modify }).ToArray();
		}

		private static int Bitmap(string path, string[] text)
		{
			if (string.IsNullOrEmpty(path)) return 0;
			using (var bmp = new Bitmap(320, Math.Max(240, 16 * text.Length + 8)))
			{
				using (Graphics g = Graphics.FromImage(bmp))
				{
					g.Clear(Color.White);
					for (int i = 0; i < text.Length; i++) g.DrawString(text[i], SystemFonts.DefaultFont, Brushes.Black, 4, 4 + 16 * i);
				}
				bmp.Save(path, ImageFormat.Bmp);
			}
			return 1;
		}

		private static int Text(string path, string[] text)
		{
			if (string.IsNullOrEmpty(path)) return 0;
			File.WriteAllLines(path, text);
			return 1;
		}
	}
}
