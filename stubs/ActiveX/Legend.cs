// STAND-IN: the legends (symbology) of the map editor TNxeditor (part of its stand-in,
// TNxeditor.cs): the items of a theme's legend as the program writes and reads them in .sho files
// (layout at the top of BralaRo/src/VELMELIN/SHOmanagement.vb): a header line
// "FEATURE COUNT ATTRIBUTE", then six lines an item: LOW, HIGH, the 14 symbol numbers
// (WIDTH TYPE FR FG FB OR OG OB R3 G3 B3 R4 G4 B4), LABEL and two empty lines.
//
// The commands that make or change a legend (arguments after "|theme| KIND"):
//   THEME_RANDOMCOLOR_LEGEND attr max width type OR OG OB R3 G3 B3: one item a distinct value of
//     attr (at most max), a random fill, the outline OR OG OB and the third colour R3 G3 B3.
//   THEME_RAMPCOLOR_LEGEND attr n width type R1 G1 B1 R2 G2 B2: fills from the first colour to the
//     second; numbers make n equal intervals from the lowest to the highest value, text one item a
//     distinct value; black outline.
//   LEGEND_ADDITEM |low| |high| |label| and the 14 symbol numbers.
//   LEGEND_CHANGE_TYPE_ALL t, LEGEND_CHANGE_WIDTH_ALL w, LEGEND_CHANGE_COLOR_ALL r g b,
//   LEGEND_CHANGE_OUTLINECOLOR_ALL r g b: the number(s) set in every item.
//   LEGEND_CHANGE_COLOR_VALUE |value| r g b: the fill of the items whose LOW is value (KIND
//     POLYGONBORDER: their outline, in the POLYGON legend).
//   LEGEND_CHANGE_OUTLINE2FILL / LEGEND_CHANGE_FILL2OUTLINE: the fill takes the outline colour, or
//     the outline takes the fill colour.
//   LEGEND_SET_CLIPPED ON|OFF: kept (it has no place in the file).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;

namespace ActiveXStandIns
{
	public sealed class Legend
	{
		public sealed class Item
		{
			public string Low, High, Label;
			public int[] Symbol = new int[14];
		}

		private static readonly Random Colours = new Random();
		public string Feature, Attribute = "", Rest = "";
		public bool Clipped;
		public readonly List<Item> Items = new List<Item>();

		public Legend(string kind)
		{
			Feature = kind.StartsWith("POINT") ? "POINT" : kind.StartsWith("ARC") ? "ARC" : "POLYGON";
		}

		/// <summary>The legend of a .sho (.shu, .sha) file; null for a file in another layout.</summary>
		public static Legend Read(string path)
		{
			string[] lines = File.ReadAllLines(path);
			string[] head = lines.Length > 0 ? lines[0].Split(new[] { ' ' }, 4) : new string[0];
			int count;
			if (head.Length < 2 || !int.TryParse(head[1], out count)) return null;
			var legend = new Legend(head[0]) { Attribute = head.Length > 2 ? head[2] : "", Rest = head.Length > 3 ? " " + head[3] : "" };
			Func<int, string> line = i => i < lines.Length ? lines[i] : "";
			for (int at = 1; legend.Items.Count < count && at < lines.Length; at += 6)
			{
				int[] s = line(at + 2).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(v => (int)double.Parse(v, CultureInfo.InvariantCulture)).ToArray();
				legend.Items.Add(new Item { Low = line(at), High = line(at + 1), Label = line(at + 3), Symbol = s.Concat(new int[14]).Take(14).ToArray() });
			}
			return legend;
		}

		public void Write(string path)
		{
			var lines = new List<string> { Feature + " " + Items.Count + " " + Attribute + Rest };
			foreach (Item i in Items) lines.AddRange(new[] { i.Low, i.High, string.Join(" ", i.Symbol), i.Label, "", "" });
			File.WriteAllLines(path, lines);
		}

		/// <summary>A legend by the values of an attribute: random colours, or a ramp between two (see the top).</summary>
		public static Legend Classify(bool ramp, string kind, string attribute, IEnumerable<string> values, int[] p)
		{
			var legend = new Legend(kind) { Attribute = attribute };
			List<string> distinct = values.Distinct().ToList();
			double v;
			bool numbers = ramp && distinct.Count > 0 && distinct.All(x => double.TryParse(x, NumberStyles.Float, CultureInfo.InvariantCulture, out v));
			List<double> n = numbers ? distinct.Select(x => double.Parse(x, CultureInfo.InvariantCulture)).ToList() : null;
			int count = numbers ? Math.Max(1, p[0]) : Math.Min(distinct.Count, ramp ? int.MaxValue : p[0]);
			for (int i = 0; i < count; i++)
			{
				string low = numbers ? (n.Min() + (n.Max() - n.Min()) * i / count).ToString("R", CultureInfo.InvariantCulture) : distinct[i];
				string high = numbers ? (n.Min() + (n.Max() - n.Min()) * (i + 1) / count).ToString("R", CultureInfo.InvariantCulture) : low;
				double f = count > 1 ? (double)i / (count - 1) : 0;
				int[] fill = ramp ? Enumerable.Range(0, 3).Select(c => (int)Math.Round(p[3 + c] + (p[6 + c] - p[3 + c]) * f)).ToArray()
					: new[] { Colours.Next(256), Colours.Next(256), Colours.Next(256) };
				int[] outline = ramp ? new int[3] : new[] { p[3], p[4], p[5] };
				int[] third = ramp ? new int[3] : new[] { p[6], p[7], p[8] };
				legend.Items.Add(new Item { Low = low, High = high, Label = numbers ? low + " - " + high : low,
					Symbol = new[] { p[1], p[2] }.Concat(fill).Concat(outline).Concat(third).Concat(new int[3]).ToArray() });
			}
			return legend;
		}

		/// <summary>Applies a LEGEND_* command given its arguments after the kind; false for bad arguments.</summary>
		public bool Change(string key, string kind, IList<string> a, Func<IList<string>, int, int, double[]> numbers)
		{
			double[] n;
			switch (key)
			{
				case "LEGEND_ADDITEM":
					if (a.Count < 17) return false;
					Items.Add(new Item { Low = a[0], High = a[1], Label = a[2], Symbol = numbers(a, 3, 14).Select(x => (int)x).ToArray() });
					return true;
				case "LEGEND_CHANGE_TYPE_ALL": case "LEGEND_CHANGE_WIDTH_ALL":
					if ((n = numbers(a, 0, 1)) == null) return false;
					Items.ForEach(i => i.Symbol[key == "LEGEND_CHANGE_WIDTH_ALL" ? 0 : 1] = (int)n[0]);
					return true;
				case "LEGEND_CHANGE_COLOR_ALL": case "LEGEND_CHANGE_OUTLINECOLOR_ALL":
					if ((n = numbers(a, 0, 3)) == null) return false;
					Items.ForEach(i => Set(i, key == "LEGEND_CHANGE_COLOR_ALL" ? 2 : 5, n));
					return true;
				case "LEGEND_CHANGE_COLOR_VALUE":
					if (a.Count < 1 || (n = numbers(a, 1, 3)) == null) return false;
					Items.Where(i => i.Low == a[0]).ToList().ForEach(i => Set(i, kind == "POLYGONBORDER" ? 5 : 2, n));
					return true;
				case "LEGEND_CHANGE_OUTLINE2FILL": case "LEGEND_CHANGE_FILL2OUTLINE":
					int from = key == "LEGEND_CHANGE_OUTLINE2FILL" ? 5 : 2, to = 7 - from;
					Items.ForEach(i => Array.Copy(i.Symbol, from, i.Symbol, to, 3));
					return true;
				case "LEGEND_SET_CLIPPED":
					Clipped = a.Count > 0 && a[0].Equals("ON", StringComparison.OrdinalIgnoreCase);
					return true;
				default:
					return true;
			}
		}

		private static void Set(Item i, int at, double[] rgb)
		{
			for (int c = 0; c < 3; c++) i.Symbol[at + c] = (int)rgb[c];
		}
	}
}
