// STAND-IN: the feature store of the map editor TNxeditor (part of its stand-in, TNxeditor.cs): the
// points, arcs or polygons of one theme with their attribute table, read from and written to
// shapefiles (.shp geometry, .shx index, dBASE III .dbf attributes) and to the .att sidecar.
//
// The .att sidecar is plain text (UTF-8): the first line is "TNATT" followed by one TAB-separated
// field definition per attribute, written NAME:TYPE:LENGTH:DECIMALS (TYPE is the letter given to
// ADDITEM: C text, N number, S real); each further line holds the values of one feature, in the
// order of the features, separated by TABs (TABs and line breaks inside values become spaces).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;

namespace ActiveXStandIns
{
	public sealed class Field
	{
		public string Name;
		public char Type;
		public int Length, Decimals;

		/// <summary>The engine's type code: 0 text, 1 number, 2 any other type.</summary>
		public int Code { get { return Type == 'C' ? 0 : Type == 'N' || Type == 'F' ? 1 : 2; } }
	}

	public sealed class Feature
	{
		public const string UniqueId = "TNSHARCUNIQUEID";
		public int Id;
		public byte[] Shape;   // the shapefile record content (shape type, then geometry)
		public double[] Box;   // xmin ymin xmax ymax, null for a null shape
		public bool Selected;
		public readonly Dictionary<string, string> Values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

		public string Get(string field)
		{
			string v;
			if (string.Equals(field, UniqueId, StringComparison.OrdinalIgnoreCase)) return Id.ToString(CultureInfo.InvariantCulture);
			return Values.TryGetValue(field, out v) ? v : "";
		}

		/// <summary>A polygon contains the point inside its rings (even-odd rule), other shapes inside their box.</summary>
		public bool Contains(double x, double y)
		{
			if (Box == null || x < Box[0] || x > Box[2] || y < Box[1] || y > Box[3]) return false;
			int type = BitConverter.ToInt32(Shape, 0) % 10;
			if (type != 5) return true;
			int parts = BitConverter.ToInt32(Shape, 36), points = BitConverter.ToInt32(Shape, 40), first = 44 + 4 * parts;
			bool inside = false;
			for (int p = 0; p < parts; p++)
			{
				int start = BitConverter.ToInt32(Shape, 44 + 4 * p);
				int end = p + 1 < parts ? BitConverter.ToInt32(Shape, 48 + 4 * p) : points;
				for (int i = start, j = end - 1; i < end; j = i++)
				{
					double xi = X(first, i), yi = Y(first, i), xj = X(first, j), yj = Y(first, j);
					if ((yi > y) != (yj > y) && x < (xj - xi) * (y - yi) / (yj - yi) + xi) inside = !inside;
				}
			}
			return inside;
		}

		/// <summary>The rings of a polygon or the lines of an arc, each as x y pairs; none for a point or a null shape.</summary>
		public List<double[]> Parts()
		{
			var list = new List<double[]>();
			if (Box == null || BitConverter.ToInt32(Shape, 0) % 10 == 1) return list;
			int parts = BitConverter.ToInt32(Shape, 36), points = BitConverter.ToInt32(Shape, 40), first = 44 + 4 * parts;
			for (int p = 0; p < parts; p++)
			{
				int start = BitConverter.ToInt32(Shape, 44 + 4 * p), end = p + 1 < parts ? BitConverter.ToInt32(Shape, 48 + 4 * p) : points;
				list.Add(Enumerable.Range(start, end - start).SelectMany(i => new[] { X(first, i), Y(first, i) }).ToArray());
			}
			return list;
		}

		/// <summary>The centre of mass of the first ring (its box centre when it has no area).</summary>
		public double[] Centre()
		{
			double[] r = Parts().FirstOrDefault();
			double a = r == null ? 0 : Area(r), cx = 0, cy = 0;
			if (a == 0) return Box == null ? null : new[] { (Box[0] + Box[2]) / 2, (Box[1] + Box[3]) / 2 };
			for (int i = 0, j = r.Length - 2; i < r.Length; j = i, i += 2)
			{
				double f = r[j] * r[i + 1] - r[i] * r[j + 1];
				cx += (r[j] + r[i]) * f; cy += (r[j + 1] + r[i + 1]) * f;
			}
			return new[] { cx / (6 * a), cy / (6 * a) };
		}

		/// <summary>The signed area of a ring of x y pairs (shoelace).</summary>
		public static double Area(double[] r)
		{
			double a = 0;
			for (int i = 0, j = r.Length - 2; i < r.Length; j = i, i += 2) a += r[j] * r[i + 1] - r[i] * r[j + 1];
			return a / 2;
		}

		/// <summary>The shapefile record of an arc (3) or a polygon (5) made of these parts.</summary>
		public static byte[] LineShape(int type, IList<double[]> parts)
		{
			double[] all = parts.SelectMany(p => p).ToArray();
			var ms = new MemoryStream();
			var w = new BinaryWriter(ms);
			w.Write(type);
			w.Write(all.Where((v, i) => i % 2 == 0).Min()); w.Write(all.Where((v, i) => i % 2 == 1).Min());
			w.Write(all.Where((v, i) => i % 2 == 0).Max()); w.Write(all.Where((v, i) => i % 2 == 1).Max());
			w.Write(parts.Count); w.Write(all.Length / 2);
			int at = 0;
			foreach (double[] p in parts) { w.Write(at); at += p.Length / 2; }
			foreach (double v in all) w.Write(v);
			return ms.ToArray();
		}

		public static byte[] PointShape(double x, double y)
		{
			var b = new byte[20];
			BitConverter.GetBytes(1).CopyTo(b, 0); BitConverter.GetBytes(x).CopyTo(b, 4); BitConverter.GetBytes(y).CopyTo(b, 12);
			return b;
		}

		private double X(int first, int i) { return BitConverter.ToDouble(Shape, first + 16 * i); }
		private double Y(int first, int i) { return BitConverter.ToDouble(Shape, first + 16 * i + 8); }

		public static double[] BoxOf(byte[] shape)
		{
			int type = shape.Length >= 4 ? BitConverter.ToInt32(shape, 0) : 0;
			if (type == 0) return null;
			if (type % 10 == 1) return new[] { Get(shape, 4), Get(shape, 12), Get(shape, 4), Get(shape, 12) };
			return new[] { Get(shape, 4), Get(shape, 12), Get(shape, 20), Get(shape, 28) };
		}

		private static double Get(byte[] b, int at) { return BitConverter.ToDouble(b, at); }
	}

	/// <summary>The features of one kind (POINT, ARC or POLYGON) in a theme.</summary>
	public sealed class FeatureSet
	{
		private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
		public readonly List<Field> Fields = new List<Field>();
		public readonly List<Feature> Features = new List<Feature>();
		public int ShapeType;
		public int Cursor = -1;
		private int nextId = 1;

		public FeatureSet(int shapeType)
		{
			ShapeType = shapeType;
		}

		public Field Find(string name)
		{
			return Fields.FirstOrDefault(f => string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase));
		}

		public Feature Add(byte[] shape)
		{
			var f = new Feature { Id = nextId++, Shape = shape, Box = Feature.BoxOf(shape) };
			Features.Add(f);
			return f;
		}

		public IEnumerable<Feature> Selected { get { return Features.Where(f => f.Selected); } }

		/// <summary>The cursor walks the selected features, or all of them when none is selected.</summary>
		public int NextInWalk(int after)
		{
			bool any = Features.Any(f => f.Selected);
			for (int i = after + 1; i < Features.Count; i++)
				if (!any || Features[i].Selected) return i;
			return -1;
		}

		public static double[] Union(IEnumerable<double[]> boxes)
		{
			double[] u = null;
			foreach (double[] b in boxes.Where(b => b != null))
				u = u == null ? (double[])b.Clone() : new[] { Math.Min(u[0], b[0]), Math.Min(u[1], b[1]), Math.Max(u[2], b[2]), Math.Max(u[3], b[3]) };
			return u;
		}

		/// <summary>Reads the shapefile (geometry by the .shx index, attributes from the .dbf) into the set.</summary>
		public void Load(string shpPath, bool keepExisting)
		{
			byte[] shp = File.ReadAllBytes(shpPath);
			byte[] shx = File.ReadAllBytes(Path.ChangeExtension(shpPath, ".shx"));
			if (!keepExisting) { Features.Clear(); Fields.Clear(); Cursor = -1; }
			ShapeType = BitConverter.ToInt32(shp, 32);
			int count = (shx.Length - 100) / 8;
			var loaded = new List<Feature>();
			for (int i = 0; i < count; i++)
			{
				int offset = BigEndian(shx, 100 + 8 * i) * 2, length = BigEndian(shx, 104 + 8 * i) * 2;
				byte[] content = new byte[length];
				Array.Copy(shp, offset + 8, content, 0, length);
				loaded.Add(Add(content));
			}
			string dbf = Path.ChangeExtension(shpPath, ".dbf");
			if (File.Exists(dbf)) ReadDbf(dbf, loaded);
		}

		private void ReadDbf(string path, List<Feature> features)
		{
			byte[] d = File.ReadAllBytes(path);
			int count = BitConverter.ToInt32(d, 4), headerSize = BitConverter.ToInt16(d, 8), recordSize = BitConverter.ToInt16(d, 10);
			var fields = new List<Field>();
			for (int at = 32; at + 32 <= headerSize && d[at] != 0x0D; at += 32)
				fields.Add(new Field { Name = Latin1.GetString(d, at, 11).Split('\0')[0], Type = (char)d[at + 11], Length = d[at + 16], Decimals = d[at + 17] });
			foreach (Field f in fields) if (Find(f.Name) == null) Fields.Add(f);
			for (int r = 0; r < Math.Min(count, features.Count); r++)
			{
				int at = headerSize + r * recordSize + 1;
				foreach (Field f in fields)
				{
					features[r].Values[f.Name] = Latin1.GetString(d, at, f.Length).Trim();
					at += f.Length;
				}
			}
		}

		/// <summary>Writes .shp, .shx and .dbf of all features, or of the selected ones.</summary>
		public void Save(string shpPath, bool onlySelected)
		{
			List<Feature> list = (onlySelected ? Selected : Features).ToList();
			double[] box = Union(list.Select(f => f.Box)) ?? new double[4];
			byte[] nullShape = new byte[4];
			int words = 50 + list.Sum(f => 4 + (f.Shape ?? nullShape).Length / 2);
			using (var shp = new BinaryWriter(File.Create(shpPath)))
			using (var shx = new BinaryWriter(File.Create(Path.ChangeExtension(shpPath, ".shx"))))
			{
				Header(shp, box, words);
				Header(shx, box, 50 + 4 * list.Count);
				int offset = 50;
				for (int i = 0; i < list.Count; i++)
				{
					byte[] content = list[i].Shape ?? nullShape;
					BigEndian(shx, offset); BigEndian(shx, content.Length / 2);
					BigEndian(shp, i + 1); BigEndian(shp, content.Length / 2); shp.Write(content);
					offset += 4 + content.Length / 2;
				}
			}
			WriteDbf(Path.ChangeExtension(shpPath, ".dbf"), list);
		}

		private void Header(BinaryWriter w, double[] box, int words)
		{
			BigEndian(w, 9994);
			for (int i = 0; i < 5; i++) BigEndian(w, 0);
			BigEndian(w, words);
			w.Write(1000);
			w.Write(ShapeType);
			foreach (double v in box) w.Write(v);
			w.Write(new byte[32]);
		}

		private void WriteDbf(string path, List<Feature> list)
		{
			DateTime now = DateTime.Now;
			int recordSize = 1 + Fields.Sum(f => f.Length);
			using (var w = new BinaryWriter(File.Create(path)))
			{
				w.Write((byte)3); w.Write((byte)(now.Year - 1900)); w.Write((byte)now.Month); w.Write((byte)now.Day);
				w.Write(list.Count); w.Write((short)(33 + 32 * Fields.Count)); w.Write((short)recordSize); w.Write(new byte[20]);
				foreach (Field f in Fields)
				{
					byte[] name = new byte[11];
					Latin1.GetBytes(f.Name, 0, Math.Min(10, f.Name.Length), name, 0);
					w.Write(name); w.Write((byte)(f.Type == 'C' ? 'C' : 'N')); w.Write(new byte[4]);
					w.Write((byte)f.Length); w.Write((byte)f.Decimals); w.Write(new byte[14]);
				}
				w.Write((byte)0x0D);
				foreach (Feature feature in list)
				{
					w.Write((byte)' ');
					foreach (Field f in Fields)
					{
						string v = feature.Get(f.Name);
						if (v.Length > f.Length) v = v.Substring(0, f.Length);
						w.Write(Latin1.GetBytes(f.Type == 'C' ? v.PadRight(f.Length) : v.PadLeft(f.Length)));
					}
				}
				w.Write((byte)0x1A);
			}
		}

		public void SaveAttributes(string path)
		{
			var lines = new List<string> { "TNATT" + string.Concat(Fields.Select(f => "\t" + f.Name + ":" + f.Type + ":" + f.Length + ":" + f.Decimals)) };
			foreach (Feature feature in Features)
				lines.Add(string.Join("\t", Fields.Select(f => feature.Get(f.Name).Replace('\t', ' ').Replace('\r', ' ').Replace('\n', ' '))));
			File.WriteAllLines(path, lines);
		}

		/// <summary>Replaces the attribute table by the one of the .att file; false when it is no .att file.</summary>
		public bool LoadAttributes(string path)
		{
			string[] lines = File.ReadAllLines(path);
			if (lines.Length == 0 || !lines[0].StartsWith("TNATT")) return false;
			Fields.Clear();
			foreach (string def in lines[0].Split('\t').Skip(1))
			{
				string[] p = def.Split(':');
				Fields.Add(new Field { Name = p[0], Type = p[1][0], Length = int.Parse(p[2]), Decimals = int.Parse(p[3]) });
			}
			for (int i = 0; i < Features.Count; i++)
			{
				Features[i].Values.Clear();
				string[] values = i + 1 < lines.Length ? lines[i + 1].Split('\t') : new string[0];
				for (int k = 0; k < Fields.Count && k < values.Length; k++) Features[i].Values[Fields[k].Name] = values[k];
			}
			return true;
		}

		private static int BigEndian(byte[] b, int at) { return IPAddress.NetworkToHostOrder(BitConverter.ToInt32(b, at)); }
		private static void BigEndian(BinaryWriter w, int v) { w.Write(IPAddress.HostToNetworkOrder(v)); }
	}
}
