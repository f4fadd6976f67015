// STAND-IN: the map editor ActiveX control TNxeditor (CLSID 110CCA65-DD35-11D3-AAFF-00A02451AB7C),
// which the program drives with text commands (TNLexecute) and queries (TNLrequest). It keeps the
// state that the program reads back: the project (path, modified flag), the themes in order (name,
// shapefiles and raster, visibility of points/arcs/polygons/raster, legend files and their items
// (Legend.cs)), the active theme, each theme's features with their attributes (Features.cs), the
// selection and a cursor over it, the extent with its zoom history, the interact state, an undo
// history of the features. Every command is kept in order; a
// recording between BATCH_START and BATCH_STOP is written to the file named. Commands that open
// the engine's own dialogs or draw are recorded and answered, not rebuilt: it draws no map. Its
// mouse tools (selection by box, polygon or rubber; measures) act on mouse input in world units.
// Arguments are separated by blanks; |text| is one argument that may hold blanks.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using TNXEDITORLib;

namespace ActiveXStandIns
{
	[Guid("110CCA65-DD35-11D3-AAFF-00A02451AB7C")]
	public class TNxeditorStandIn : Control, _DTNxeditor, IConnectionPointContainer
	{
		/// <summary>The event numbers of the activex_connector_fire_event messages (the program's EventsID).</summary>
		private enum Fired
		{
			CoordChange = 1, ActiveThemeChanged = 10, ThemeRenamed = 11, ThemeChangedOrder = 12, ExtentsChanged = 13,
			FlagRedrawChanged = 21, InteractStateChanged = 22, SelectionChanged = 26, AttributesChanged = 28,
			ProjectNew = 30, ProjectOpened = 31, ProjectSaved = 35, FeaturesDeleted = 52, ThemeDeleted = 57
		}

		private sealed class Theme
		{
			public string Name, Raster = "";
			public int RasterDepth;
			public double[] RasterBox;
			public readonly bool[] Visible = { true, true, true, true }; // points, arcs, polygons, raster
			public readonly Dictionary<string, FeatureSet> Sets = new Dictionary<string, FeatureSet>(StringComparer.OrdinalIgnoreCase)
				{ { "POINT", new FeatureSet(1) }, { "ARC", new FeatureSet(3) }, { "POLYGON", new FeatureSet(5) } };
			public readonly Dictionary<string, string> Files = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
			public readonly Dictionary<string, string> Legends = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
			public readonly Dictionary<string, Legend> Styles = new Dictionary<string, Legend>(StringComparer.OrdinalIgnoreCase);
			public readonly Dictionary<string, List<string>> Tooltips = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);

			public double[] Extent { get { return FeatureSet.Union(Sets.Values.SelectMany(s => s.Features).Select(f => f.Box).Concat(new[] { RasterBox })); } }
		}

		private static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
		private static readonly string[] Kinds = { "POINT", "ARC", "POLYGON" };
		private readonly ConnectionPoints points = new ConnectionPoints();
		private readonly ConnectionPoint<_DTNxeditorEvents> events;
		private readonly List<Theme> themes = new List<Theme>();
		private readonly List<string> commands = new List<string>();
		private readonly Dictionary<string, string> kept = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
		private readonly Dictionary<string, string> dialogAnswers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
		private readonly List<double[]> history = new List<double[]>();
		private Dictionary<string, FeatureSet> clipboard = new Dictionary<string, FeatureSet>();
		private Theme active;
		private string projectPath = "", batchFile, lastCellSize = "", lastPortion = "", lastTranslate = "", lastRaster = "", lastRasterCommand = "";
		private List<string> batch;
		private bool modified, advanced, googleOpen, dotGridOpen;
		private int interactState, historyAt = -1;
		private string rubberExclude = "";
		private readonly List<double[]> drawn = new List<double[]>();   // the points of the tool being drawn with the mouse
		private readonly List<Dictionary<FeatureSet, List<Feature>>> undo = new List<Dictionary<FeatureSet, List<Feature>>>(), redo = new List<Dictionary<FeatureSet, List<Feature>>>();
		private double[] extent = { 0, 0, 100, 100 };

		public TNxeditorStandIn()
		{
			events = points.Add<_DTNxeditorEvents>();
			Redraw = EnableLButtonDown = EnableLButtonUp = EnableMouseMove = EnableRButtonDown = EnableRButtonUp = EnableLButtonDblClk = true;
			CryptingPassword = "";
			NewProject();
		}

		// The settings the wrapper exposes, kept and read back.
		public string CryptingPassword { get; set; }
		public uint OverviewRectColor { get; set; }
		public int OverviewRectWidth { get; set; }
		public bool OverviewRectActive { get; set; }
		public bool Redraw { get; set; }
		public bool EnableLButtonDown { get; set; }
		public bool EnableLButtonUp { get; set; }
		public bool EnableMouseMove { get; set; }
		public bool EnableRButtonDown { get; set; }
		public bool EnableRButtonUp { get; set; }
		public bool EnableLButtonDblClk { get; set; }
		public bool PaintEventWanted { get; set; }
		public bool WantEventPolygonSplitting { get; set; }
		public bool WantEventPolygonsMerging { get; set; }
		public bool MultiWindowIsSubwindow1 { get; set; }
		public bool MultiWindowIsSubwindow2 { get; set; }
		public bool MultiWindowIsSubwindow3 { get; set; }
		public bool MultiWindowIsMain { get; set; }
		public int MultiWindowView { get; set; }
		public int MultiWindowDocument { get; set; }
		public SyncMode MultiWindowSyncModeMain1 { get; set; }
		public SyncMode MultiWindowSyncModeMain2 { get; set; }
		public SyncMode MultiWindowSyncModeMain3 { get; set; }
		public SyncMode MultiWindowSyncMode1Main { get; set; }
		public SyncMode MultiWindowSyncMode2Main { get; set; }
		public SyncMode MultiWindowSyncMode3Main { get; set; }
		public double MultiWindowRasterConvertFactor { get; set; }

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { points.FindConnectionPoint(ref riid, out ppCP); }
		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { points.EnumConnectionPoints(out ppEnum); }

		#region Project

		public bool NewProject()
		{
			themes.Clear();
			themes.Add(active = new Theme { Name = "Theme1" });
			projectPath = "";
			modified = false;
			Fire(Fired.ProjectNew);
			return true;
		}

		public bool LoadProject(string strPathProject)
		{
			return LoadProjectEx(strPathProject, 1, 1, 0, 1);
		}

		/// <summary>Reads a project written by PROJECT_SAVEAS and loads the files it names.</summary>
		public bool LoadProjectEx(string strPathProject, int bApplicationFlagRedraw, int bExtentAll, int bOverviewRectActive, int bDoRefresh)
		{
			if (!File.Exists(strPathProject)) return false;
			string[] lines = File.ReadAllLines(strPathProject);
			if (lines.Length == 0 || lines[0] != "TNPROJECT") return false;
			themes.Clear();
			active = null;
			foreach (string[] p in lines.Skip(1).Select(l => l.Split('\t')))
			{
				Theme th = p.Length > 1 ? Find(p[1]) : null;
				if (p[0] == "THEME") { themes.Add(th = new Theme { Name = p[1] }); for (int i = 0; i < 4; i++) th.Visible[i] = p[2][i] == '1'; }
				else if (p[0] == "SHAPE" && th != null && File.Exists(p[3])) { th.Sets[p[2]].Load(p[3], false); th.Files[p[2]] = p[3]; }
				else if (p[0] == "RASTER" && th != null) LoadRaster(th, p[2], "");
				else if (p[0] == "LEGEND" && th != null) th.Legends[p[2]] = p[3];
				else if (p[0] == "ACTIVE") active = th;
				else if (p[0] == "EXTENT") extent = Numbers(p[1].Split(' '), 0, 4) ?? extent;
			}
			projectPath = strPathProject;
			modified = false;
			Redraw = bApplicationFlagRedraw != 0;
			OverviewRectActive = bOverviewRectActive != 0;
			if (bExtentAll != 0 && ProjectExtent() != null) extent = ProjectExtent();
			Fire(Fired.ProjectOpened);
			if (bDoRefresh != 0) Draw();
			return true;
		}

		private void SaveProject(string path)
		{
			var lines = new List<string> { "TNPROJECT", "EXTENT\t" + Text4(extent) };
			foreach (Theme th in themes)
			{
				lines.Add("THEME\t" + th.Name + "\t" + string.Concat(th.Visible.Select(v => v ? "1" : "0")));
				lines.AddRange(th.Files.Select(f => "SHAPE\t" + th.Name + "\t" + f.Key + "\t" + f.Value));
				if (th.Raster != "") lines.Add("RASTER\t" + th.Name + "\t" + th.Raster);
				lines.AddRange(th.Legends.Select(l => "LEGEND\t" + th.Name + "\t" + l.Key + "\t" + l.Value));
			}
			if (active != null) lines.Add("ACTIVE\t" + active.Name);
			File.WriteAllLines(path, lines);
			projectPath = path;
			modified = false;
			Fire(Fired.ProjectSaved, path);
		}

		private double[] ProjectExtent() { return FeatureSet.Union(themes.Select(t => t.Extent)); }

		#endregion

		#region Commands

		public bool TNLexecute(string Command)
		{
			Command = (Command ?? "").Trim();
			commands.Add(Command);
			if (batch != null) batch.Add(Command);
			List<string> t = Tokens(Command);
			if (t.Count == 0) return false;
			string key = t[0].ToUpperInvariant();
			kept[key] = Command.Substring(t[0].Length).Trim();
			bool ok;
			try { ok = Execute(key, t, Command); }
			catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException || e is IndexOutOfRangeException)
			{
				ok = false; // a file that can't be read or written: the command is not applied
			}
			if (ok && Changing.Contains(key)) modified = true;
			return ok;
		}

		/// <summary>The commands that change the project's data (and so set PROJECT_MODIFIED); display settings do not.</summary>
		private static readonly HashSet<string> Changing = new HashSet<string> { "THEME_NEW", "THEME_DELETE", "THEME_RENAME", "THEME_MOVE",
			"THEME_LOADSHAPE", "THEME_LOADRASTER", "THEME_DELRASTER", "THEME_DELPOINTS", "THEME_DELARCS", "THEME_DELPOLYGONS", "THEME_LOADATTRIBUTES",
			"THEME_ATTRIBSET", "THEME_ATTRIBCOPY", "ADDITEM", "ADDITEM_FORMULA", "DROPITEM", "DROPITEM_ALL", "CLIPBOARD_PASTE",
			"THEME_DISSOLVE_POLYS", "THEME_POLY2ARCS", "THEME_POLY2ARCANDPOINTS", "THEME_CLEAN_ARCS", "THEME_CLEAN", "THEME_IDENTITY" };

		private bool Execute(string key, List<string> t, string command)
		{
			Theme th = t.Count > 1 ? Find(t[1]) : null;
			FeatureSet set = th != null && t.Count > 2 && Kind(t[2]) != null ? th.Sets[Kind(t[2])] : null;
			bool onlySelected = t.Any(a => a.Equals("ONLYSELECTED", StringComparison.OrdinalIgnoreCase));
			switch (key)
			{
				case "BATCH_START":
					batch = new List<string> { command };
					batchFile = Arg(t, 1);
					return true;
				case "BATCH_STOP":
					if (batch == null) return false;
					File.WriteAllLines(batchFile, batch);
					batch = null;
					return true;
				case "APPLICATION_RUN":
					if (!File.Exists(Arg(t, 1))) return false;
					return File.ReadAllLines(Arg(t, 1)).Select(l => l.Trim()).Where(l => l != "" && !l.StartsWith("//")).ToList().Aggregate(true, (all, l) => TNLexecute(l) && all);
				case "APPLICATION_FLAGREDRAW":
					Redraw = Flag(Arg(t, 1));
					Fire(Fired.FlagRedrawChanged, Redraw ? "1" : "0");
					return true;
				case "APPLICATION_REDRAW":
					Draw();
					return true;
				case "PROJECT_SETMODIFIED": modified = Flag(Arg(t, 1)); return true;
				case "PROJECT_SETADVANCED": advanced = Flag(Arg(t, 1)); return true;
				case "PROJECT_SAVEAS": SaveProject(Arg(t, 1)); return true;
				case "GOOGLE_INTERFACE": googleOpen = Flag(Arg(t, 1)); return true;
				case "IMAGEPROCESSING_DIALOG_RESULT": dialogAnswers[Arg(t, 1)] = Arg(t, 2); return true;
				case "DOTGRID_IMPORT_FROM_POLYGONS": dotGridOpen = Find(Arg(t, 1)) != null; return dotGridOpen;
				case "SET_BACK_COLOR":
					double[] c = Numbers(t, 1, 3);
					if (c != null) BackColor = Color.FromArgb((int)c[0], (int)c[1], (int)c[2]);
					return c != null;
				case "SET_INTERACT_STATE":
					int state;
					if (!int.TryParse(Arg(t, 1), out state)) return false;
					SetState(state);
					return true;
				case "DIGIT_STOP": SetState(0); return true;
				case "SELECTION_BOX": SetState(110); return true;
				case "SELECTION_POLYGON": SetState(111); return true;
				case "SELECTION_RUBBER": SetState(113); return true;
				case "SELECTION_RUBBER_EXCLUDE": rubberExclude = command.Substring(t[0].Length).Trim(); return true;
				case "EXECUTE_MENU_COMMAND_ID":
					int id;
					return int.TryParse(Arg(t, 1), out id) && MenuCommand(id);
				case "HDC_DRAW":
					double[] d = Numbers(t, 4, 6);
					if (d == null || d[0] <= 0) return false;
					lastCellSize = ((d[4] - d[2]) / d[0]).ToString("R", Inv);
					return true;

				case "THEME_NEW":
					if (Arg(t, 1) == "" || th != null) return false;
					int at;
					if (!int.TryParse(Arg(t, 2), out at) || at < 1 || at > themes.Count) at = themes.Count + 1;
					themes.Insert(at - 1, new Theme { Name = t[1] });
					return true;
				case "THEME_DELETE":
					if (th == null) return false;
					themes.Remove(th);
					if (active == th) active = themes.FirstOrDefault();
					Fire(Fired.ThemeDeleted, th.Name);
					return true;
				case "THEME_RENAME":
					if (th == null || Arg(t, 2) == "" || (Find(t[2]) != null && Find(t[2]) != th)) return false;
					th.Name = t[2];
					Fire(Fired.ThemeRenamed, t[1], t[2]);
					return true;
				case "THEME_MOVE":
					int to;
					if (th == null || !int.TryParse(Arg(t, 2), out to) || to < 1 || to > themes.Count) return false;
					themes.Remove(th);
					themes.Insert(to - 1, th);
					Fire(Fired.ThemeChangedOrder, th.Name, to.ToString(Inv));
					return true;
				case "THEME_ACTIVATE":
					if (th == null) return false;
					active = th;
					events.Raise(s => s.ActiveThemeChanged(th.Name));
					Fire(Fired.ActiveThemeChanged, th.Name);
					return true;
				case "THEME_SHOWPTS": case "THEME_SHOWARC": case "THEME_SHOWPOL": case "THEME_SHOWRASTER":
					if (th == null) return false;
					th.Visible[Array.IndexOf(new[] { "THEME_SHOWPTS", "THEME_SHOWARC", "THEME_SHOWPOL", "THEME_SHOWRASTER" }, key)] = Flag(Arg(t, 2));
					return true;

				case "THEME_LOADSHAPE":
					if (th == null || !File.Exists(Arg(t, 2))) return false;
					string kind = Kind(Arg(t, 3)) ?? KindOfFile(t[2]);
					if (kind != KindOfFile(t[2])) return false; // a shapefile holds one kind of feature
					th.Sets[kind].Load(t[2], t.Any(a => a.Equals("NODELETE", StringComparison.OrdinalIgnoreCase)));
					th.Files[kind] = t[2];
					return true;
				case "THEME_SAVESHAPE":
					if (th == null || Kind(Arg(t, 3)) == null || Arg(t, 2) == "") return false;
					th.Sets[Kind(t[3])].Save(t[2], onlySelected);
					return true;
				case "THEME_SAVEATTRIBUTES":
					if (th == null || Kind(Arg(t, 3)) == null || Arg(t, 2) == "") return false;
					th.Sets[Kind(t[3])].SaveAttributes(t[2]);
					return true;
				case "THEME_LOADATTRIBUTES":
					if (th == null || Kind(Arg(t, 3)) == null || !File.Exists(Arg(t, 2)) || !th.Sets[Kind(t[3])].LoadAttributes(t[2])) return false;
					Fire(Fired.AttributesChanged, th.Name, Kind(t[3]));
					return true;
				case "THEME_LOADRASTER":
					return th != null && LoadRaster(th, Arg(t, 2), command);
				case "THEME_DELRASTER":
					if (th == null) return false;
					th.Raster = "";
					th.RasterBox = null;
					return true;
				case "THEME_LOADLEGEND":
					if (th == null || !File.Exists(Arg(t, 2))) return false;
					th.Legends[Arg(t, 3)] = t[2];
					Legend read = Legend.Read(t[2]);
					if (read != null) th.Styles[Arg(t, 3)] = read; else th.Styles.Remove(Arg(t, 3));
					return true;
				case "THEME_SAVELEGEND":
					string legend;
					Legend style;
					if (th == null || Arg(t, 2) == "") return false;
					if (th.Styles.TryGetValue(Arg(t, 3), out style)) style.Write(t[2]);
					else if (th.Legends.TryGetValue(Arg(t, 3), out legend) && File.Exists(legend)) { if (Path.GetFullPath(legend) != Path.GetFullPath(t[2])) File.Copy(legend, t[2], true); }
					else if (Kind(Arg(t, 3)) != null) new Legend(Kind(t[3])).Write(t[2]);   // no legend: an empty one
					else File.WriteAllText(t[2], "");
					return true;
				case "LEGEND_RESET":
					if (th == null) return false;
					th.Legends.Remove(Arg(t, 2));
					th.Styles.Remove(Arg(t, 2));
					return true;
				case "THEME_RANDOMCOLOR_LEGEND": case "THEME_RAMPCOLOR_LEGEND":
					double[] lp = Numbers(t, 4, 9);
					if (set == null || set.Find(Arg(t, 3)) == null || lp == null) return false;
					th.Styles[t[2]] = Legend.Classify(key == "THEME_RAMPCOLOR_LEGEND", t[2], t[3], set.Features.Select(f => f.Get(t[3])), lp.Select(v => (int)v).ToArray());
					return true;
				case "THEME_DELPOINTS": case "THEME_DELARCS": case "THEME_DELPOLYGONS":
					if (th == null) return false;
					string k = key == "THEME_DELPOINTS" ? "POINT" : key == "THEME_DELARCS" ? "ARC" : "POLYGON";
					Delete(th, k, onlySelected);
					return true;
				case "THEME_TOOLTIPS_ADD":
					if (set == null || Arg(t, 3) == "") return false;
					if (!th.Tooltips.ContainsKey(Kind(t[2]))) th.Tooltips[Kind(t[2])] = new List<string>();
					th.Tooltips[Kind(t[2])].Add(t[3]);
					return true;
				case "THEME_TOOLTIPS_RESET":
					if (set == null) return false;
					th.Tooltips.Remove(Kind(t[2]));
					return true;

				case "THEME_SELECTION_ALL": case "THEME_SELECTION_NONE": case "THEME_SELECTION_INVERT":
					if (set == null) return false;
					Select(th, set, set.Features.Where(f => key == "THEME_SELECTION_ALL" || (key == "THEME_SELECTION_INVERT" && !f.Selected)).ToList(), "NEW");
					return true;
				case "SELECTION_NONE":
					foreach (FeatureSet each in themes.SelectMany(x => x.Sets.Values)) { each.Features.ForEach(f => f.Selected = false); each.Cursor = -1; }
					Fire(Fired.SelectionChanged);
					return true;
				case "THEME_SELECTION_BYVALUE":
					if (set == null || t.Count < 6) return false;
					Select(th, set, set.Features.Where(f => Compare(f.Get(t[3]), t[4], t[5])).ToList(), Arg(t, 6));
					return true;
				case "DENSITY_SLICING_SELECTION":
					if (set == null || t.Count < 6) return false;
					Select(th, set, set.Features.Where(f => Compare(f.Get(t[3]), ">=", t[4]) && Compare(f.Get(t[3]), "<=", t[5])).ToList(), "NEW");
					return true;
				case "THEME_SELECTPOINTS": case "THEME_SELECTARCS": case "THEME_SELECTPOLYGONS":
					if (th == null || t.Count < 5) return false;
					set = th.Sets[Kind(key.Substring(12))];
					Select(th, set, set.Features.Where(f => Compare(f.Get(t[2]), t[3], t[4])).ToList(), "NEW");
					return true;
				case "THEME_SELECTION_BYRECT":
					double[] r = Numbers(t, 3, 4);
					if (set == null || r == null) return false;
					Select(th, set, set.Features.Where(f => f.Box != null && f.Box[0] <= Math.Max(r[0], r[2]) && f.Box[2] >= Math.Min(r[0], r[2])
						&& f.Box[1] <= Math.Max(r[1], r[3]) && f.Box[3] >= Math.Min(r[1], r[3])).ToList(), Arg(t, 7));
					return true;
				case "THEME_SELECTION_BYPOINT":
					double[] p = Numbers(t, 3, 2);
					if (set == null || p == null) return false;
					Select(th, set, set.Features.Where(f => f.Contains(p[0], p[1])).ToList(), Arg(t, 5));
					return true;
				case "THEME_SELECTION_BYTHEMEPOLYGON":
					Theme other = Find(Arg(t, 3));
					if (set == null || other == null) return false;
					List<Feature> areas = other.Sets["POLYGON"].Features;
					Select(th, set, set.Features.Where(f => f.Box != null && areas.Any(a => a.Contains((f.Box[0] + f.Box[2]) / 2, (f.Box[1] + f.Box[3]) / 2))).ToList(), Arg(t, 4));
					return true;
				case "THEME_SELECTION_BACKUP":
					if (th == null || Kind(Arg(t, 3)) == null || Arg(t, 2) == "") return false;
					File.WriteAllLines(t[2], th.Sets[Kind(t[3])].Selected.Select(f => f.Id.ToString(Inv)));
					return true;
				case "THEME_SELECTION_RESTORE":
					if (th == null || Kind(Arg(t, 3)) == null || !File.Exists(Arg(t, 2))) return false;
					HashSet<string> ids = new HashSet<string>(File.ReadAllLines(t[2]).Select(l => l.Trim()));
					set = th.Sets[Kind(t[3])];
					Select(th, set, set.Features.Where(f => ids.Contains(f.Id.ToString(Inv))).ToList(), "NEW");
					return true;
				case "THEME_MOVEFIRST": case "THEME_MOVENEXT":
					if (set == null) return false;
					set.Cursor = set.NextInWalk(key == "THEME_MOVEFIRST" ? -1 : set.Cursor);
					return true;

				case "THEME_DISSOLVE_POLYS":
					if (th == null) return false;
					List<Feature> merged = (onlySelected ? th.Sets["POLYGON"].Selected : th.Sets["POLYGON"].Features).Where(f => f.Box != null).ToList();
					if (merged.Count < 2) return true;
					Remember();
					Feature into = th.Sets["POLYGON"].Add(Feature.LineShape(5, merged.SelectMany(f => f.Parts()).ToList()));
					foreach (var v in merged[0].Values) into.Values[v.Key] = v.Value;
					th.Sets["POLYGON"].Features.RemoveAll(merged.Contains);
					return true;
				case "THEME_POLY2ARCS": case "THEME_POLY2ARCANDPOINTS":
					if (th == null) return false;
					foreach (Feature f in th.Sets["POLYGON"].Features.ToList())
					{
						foreach (double[] ring in f.Parts()) th.Sets["ARC"].Add(Feature.LineShape(3, new[] { ring }));
						if (key == "THEME_POLY2ARCANDPOINTS" && f.Box != null) CopyValues(th.Sets["POINT"], th.Sets["POINT"].Add(Feature.PointShape(f.Centre()[0], f.Centre()[1])), f);
					}
					return true;
				case "THEME_CLEAN_ARCS":
					if (th == null) return false;
					List<Feature> arcs = th.Sets["ARC"].Features, doubles = arcs.Where((a, i) => arcs.Take(i).Any(b => SameLine(a, b))).ToList();
					arcs.RemoveAll(doubles.Contains);
					return true;
				case "THEME_CLEAN":
					if (th == null) return false;
					foreach (double[] line in th.Sets["ARC"].Features.SelectMany(a => a.Parts()).Where(l => l.Length >= 8 && l[0] == l[l.Length - 2] && l[1] == l[l.Length - 1]))
						th.Sets["POLYGON"].Add(Feature.LineShape(5, new[] { line }));
					return true;
				case "THEME_IDENTITY":
					Theme over = Find(Arg(t, 3)), result = Find(Arg(t, 4));
					if (set == null || over == null || result == null) return false;
					foreach (Feature f in set.Features.Where(x => x.Box != null))
					{
						Feature copy = result.Sets["POLYGON"].Add(f.Shape);
						CopyValues(result.Sets["POLYGON"], copy, f, set);
						Feature under = over.Sets["POLYGON"].Features.FirstOrDefault(o => o.Contains(f.Centre()[0], f.Centre()[1]));
						if (under != null) CopyValues(result.Sets["POLYGON"], copy, under, over.Sets["POLYGON"]);
					}
					return true;
				case "ADDITEM": case "ADDITEM_FORMULA":
					if (set == null || Arg(t, 3) == "" || set.Find(t[3]) != null) return false;
					int len, dec, off = key == "ADDITEM" ? 0 : 1;
					int.TryParse(Arg(t, 5 + off), out len);
					int.TryParse(Arg(t, 6 + off), out dec);
					char type = key == "ADDITEM" ? char.ToUpperInvariant((Arg(t, 4) + "C")[0]) : Arg(t, 5) == "0" ? 'C' : Arg(t, 5) == "1" ? 'N' : 'S';
					set.Fields.Add(new Field { Name = t[3], Type = type, Length = len, Decimals = dec });
					if (off == 1) foreach (Feature f in set.Features) f.Values[t[3]] = new Formula(Arg(t, 4), set, f).Value();
					else if (type == 'S') foreach (Feature f in set.Features) f.Values[t[3]] = Math.Abs(f.Parts().Sum(Feature.Area)).ToString("F" + dec, CultureInfo.InvariantCulture);
					Fire(Fired.AttributesChanged, th.Name, Kind(t[2]));
					return true;
				case "DROPITEM": case "DROPITEM_ALL":
					if (set == null) return false;
					List<Field> drop = key == "DROPITEM_ALL" ? set.Fields.ToList() : set.Fields.Where(f => f.Name.Equals(Arg(t, 3), StringComparison.OrdinalIgnoreCase)).ToList();
					if (drop.Count == 0) return false;
					foreach (Field f in drop) { set.Fields.Remove(f); foreach (Feature feature in set.Features) feature.Values.Remove(f.Name); }
					Fire(Fired.AttributesChanged, th.Name, Kind(t[2]));
					return true;
				case "THEME_ATTRIBSET": case "THEME_ATTRIBCOPY":
					if (set == null || set.Find(Arg(t, 3)) == null || (key == "THEME_ATTRIBCOPY" && set.Find(Arg(t, 4)) == null)) return false;
					foreach (Feature f in onlySelected ? set.Selected : set.Features)
						if (key == "THEME_ATTRIBSET") f.Values[t[3]] = Arg(t, 4);
						else f.Values[t[4]] = f.Get(t[3]);
					Fire(Fired.AttributesChanged, th.Name, Kind(t[2]));
					return true;

				case "VELMELIN_CODE_POLYGONS_WITH_EXISTING_POLYGONS":
					// |receiving| single mixed |coded| CODE LABEL PERC: each receiving polygon takes the values of the coded polygon
					// under its centre (the two thresholds, for an overlay of areas, are not used here)
					Theme coded = Find(Arg(t, 4));
					if (th == null || coded == null) return false;
					FeatureSet receiving = th.Sets["POLYGON"], from = coded.Sets["POLYGON"];
					List<string> names = t.Skip(5).Where(n => from.Find(n) != null).ToList();
					foreach (string n in names.Where(n => receiving.Find(n) == null)) receiving.Fields.Add(new Field { Name = n, Type = 'C', Length = 255 });
					foreach (Feature f in receiving.Features.Where(f => f.Box != null))
					{
						Feature under = from.Features.FirstOrDefault(c => c.Contains((f.Box[0] + f.Box[2]) / 2, (f.Box[1] + f.Box[3]) / 2));
						if (under != null) foreach (string n in names) f.Values[n] = under.Get(n);
					}
					Fire(Fired.AttributesChanged, th.Name, "POLYGON");
					return true;

				case "CLIPBOARD_EMPTY": clipboard.Clear(); return true;
				case "CLIPBOARD_COPY": return Copy(Kind(Arg(t, 1)), false);
				case "CLIPBOARD_PASTE": return Paste(Kind(Arg(t, 1)));

				case "RASTER_AVERAGE_TO_POLYGON_ATTRIBUTE": // |raster| band |theme| attribute
					Theme target = Find(Arg(t, 3));
					if (th == null || th.Raster == "" || target == null || target.Sets["POLYGON"].Find(Arg(t, 4)) == null) return false;
					Average(th, "RGB".IndexOf(Arg(t, 2).ToUpperInvariant(), StringComparison.Ordinal), target.Sets["POLYGON"], t[4]);
					Fire(Fired.AttributesChanged, target.Name, "POLYGON");
					return true;

				case "ZOOM_WINDOW": return Zoom(Numbers(t, 1, 4));
				case "ZOOM_CENTER":
					double[] m = Numbers(t, 1, 2);
					return m != null && Zoom(new[] { m[0] - Width2() / 2, m[1] - Height2() / 2, m[0] + Width2() / 2, m[1] + Height2() / 2 });
				case "ZOOM_IN": return ZoomBy(0.5);
				case "ZOOM_OUT": return ZoomBy(2);
				case "ZOOM_PROJECT": return Zoom(ProjectExtent());
				case "ZOOM_THEME": return th != null && Zoom(th.Extent);
				case "ZOOM_THEME_SELECTED": return th != null && Zoom(FeatureSet.Union(th.Sets.Values.SelectMany(s => s.Selected).Select(f => f.Box)));
				default:
					if (!key.StartsWith("LEGEND_")) return true;
					string slot = Arg(t, 2).ToUpperInvariant() == "POLYGONBORDER" ? "POLYGON" : Arg(t, 2);
					if (th == null || Kind(slot) == null) return false;
					if (!th.Styles.ContainsKey(slot)) th.Styles[slot] = new Legend(Kind(slot));
					return th.Styles[slot].Change(key, Arg(t, 2).ToUpperInvariant(), t.Skip(3).ToList(), Numbers);
			}
		}

		/// <summary>Answers a query from the state held; "" where it holds nothing.</summary>
		public string TNLrequest(string Request)
		{
			List<string> t = Tokens(Request ?? "");
			if (t.Count == 0) return "";
			string key = t[0].ToUpperInvariant();
			Theme th = t.Count > 1 ? Find(t[1]) : null;
			FeatureSet set = th != null && t.Count > 2 && Kind(t[2]) != null ? th.Sets[Kind(t[2])] : null;
			switch (key)
			{
				case "PROJECT_MODIFIED": return modified ? "1" : "0";
				case "PROJECT_ADVANCED": return advanced ? "1" : "0";
				case "PROJECT_NUMTHEMES": return themes.Count.ToString(Inv);
				case "PROJECT_EXTENT": return Text4(ProjectExtent());
				case "PROJECT_FIND_NEAREST_ATTRIBUTE":
					double[] p = Numbers(t, 4, 2);
					if (set == null || p == null || !set.Features.Any(f => f.Box != null)) return "";
					Feature near = set.Features.Where(f => f.Box != null).OrderBy(f => f.Contains(p[0], p[1]) ? 0 : 1)
						.ThenBy(f => Math.Pow((f.Box[0] + f.Box[2]) / 2 - p[0], 2) + Math.Pow((f.Box[1] + f.Box[3]) / 2 - p[1], 2)).First();
					return near.Get(t[3]);
				case "THEME_NAME":
					int i;
					return int.TryParse(Arg(t, 1), out i) && i >= 1 && i <= themes.Count ? themes[i - 1].Name : "";
				case "THEME_NUMBER": return th == null ? "" : (themes.IndexOf(th) + 1).ToString(Inv);
				case "THEME_ACTIVE": return active == null ? "" : active.Name;
				case "THEME_EXTENT": return th == null ? "" : Text4(th.Extent);
				case "THEME_NUMPOINTS": case "THEME_NUMARCS": case "THEME_NUMPOLYGONS":
					return th == null ? "0" : th.Sets[Kind(key.Substring(9))].Features.Count.ToString(Inv);
				case "THEME_SELECTED_NUMBER": return set == null ? "0" : set.Selected.Count().ToString(Inv);
				case "THEME_SELECTED_FEATUREID": return set == null ? "" : string.Join(",", set.Selected.Select(f => f.Id.ToString(Inv)));
				case "THEME_SELECTED_ATTRIBVALUE": return set == null || !set.Selected.Any() ? "" : set.Selected.First().Get(Arg(t, 3));
				case "THEME_GET_ATTRIBUTE": return set == null || set.Cursor < 0 || set.Cursor >= set.Features.Count ? "" : set.Features[set.Cursor].Get(Arg(t, 3));
				case "THEME_CURRENT_ISVALID": return set != null && set.Cursor >= 0 && set.Cursor < set.Features.Count ? "1" : "0";
				case "THEME_ATTRIBUTE_NAMES": return set == null ? "" : string.Join(",", set.Fields.Select(f => f.Name));
				case "THEME_ATTRIBUTE":
					int n;
					if (set == null || !int.TryParse(Arg(t, 3), out n) || n < 1 || n > set.Fields.Count) return "";
					Field fd = set.Fields[n - 1];
					return fd.Name + "," + fd.Code + "," + fd.Length + "," + fd.Decimals;
				case "THEME_TOOLTIPS":
					List<string> tips;
					return set != null && th.Tooltips.TryGetValue(Kind(t[2]), out tips) ? string.Join(",", tips) : "";
				case "THEME_POINTSVISIBLE": case "THEME_ARCSVISIBLE": case "THEME_POLYGONSVISIBLE": case "THEME_RASTERVISIBLE":
					return th == null ? "" : th.Visible[Array.IndexOf(new[] { "THEME_POINTSVISIBLE", "THEME_ARCSVISIBLE", "THEME_POLYGONSVISIBLE", "THEME_RASTERVISIBLE" }, key)] ? "1" : "0";
				case "THEME_RASTERNAME": return th == null ? "" : th.Raster;
				case "THEME_RASTERDEPTH": return th == null || th.Raster == "" ? "" : th.RasterDepth.ToString(Inv);
				case "RASTER_PORTION": return lastPortion;
				case "LOADRASTER_TRANSLATE": return lastTranslate;
				case "RASTER_INFO": return RasterInfo(Arg(t, 1));
				case "ZOOM_CURREXTREME": return " " + Text4(extent); // blank-led, as the program's readers expect (ZoomSaveExtents, project EXTENTS)
				case "ZOOM_CURRSCALE": return CurrentScale().ToString("R", Inv);
				case "PIXEL2WORLD":
					double[] px = Numbers(t, 1, 2);
					return px == null ? "" : (extent[0] + px[0] * Width2() / ClientW()).ToString("R", Inv) + " " + (extent[3] - px[1] * Height2() / ClientH()).ToString("R", Inv);
				case "INTERACT_STATE": return interactState.ToString(Inv);
				case "GOOGLE_INTERFACE_ISOPEN": return googleOpen ? "1" : "0";
				case "HDC_DRAW_LAST_CELLSIZE": return lastCellSize;
				case "DOTGRID_ISOPEN": return dotGridOpen ? "1" : "0";   // the grid made from polygons, until deleted
				// No engine window is open and no RaDEx source is connected.
				case "MAGICWAND_DLG_ISOPEN": case "RADEX_ISCONNECTED":
					return "0";
				// The image-processing dialogs are not shown: dialog NAME answers what was set for it
				// (IMAGEPROCESSING_DIALOG_RESULT NAME value, 1 = confirmed), else 0 (cancelled).
				case "IMAGEPROCESSING_DIALOG_RESULT":
					string answer;
					return dialogAnswers.TryGetValue(Arg(t, 1), out answer) ? answer : "0";
				// The dialog is not shown, so the combination stays as asked.
				case "IMAGE_COMBINE_RGB_THEMES_DIALOG": // with none asked, the first three raster themes (the last repeated) make one
					string asked = Request.Trim().Substring(t[0].Length).Trim();
					List<string> rasters = themes.Where(x => x.Raster != "").Select(x => x.Name).ToList();
					return asked != "" || rasters.Count == 0 ? asked : string.Join(" ", Enumerable.Range(0, 3).Select(k => "|" + rasters[Math.Min(k, rasters.Count - 1)] + "|"));
				default:
					string value;
					return kept.TryGetValue(key, out value) ? value : "";
			}
		}

		public void DoCommand(string strMenuItem)
		{
			commands.Add("DoCommand " + strMenuItem);
		}

		/// <summary>Menu commands are recorded; those that zoom, redraw, delete or use the clipboard act on the state.</summary>
		public void DoCommandID(int nID)
		{
			TNLexecute("EXECUTE_MENU_COMMAND_ID " + nID.ToString(Inv));
		}

		private bool MenuCommand(int id)
		{
			switch (id)
			{
				case 32927: return Zoom(ProjectExtent());                       // zoom all
				case 33052: return active != null && Zoom(FeatureSet.Union(active.Sets.Values.SelectMany(s => s.Selected).Select(f => f.Box)));
				case 33065: return ZoomBy(0.5);                                 // zoom in at the centre
				case 33066: return ZoomBy(2);                                   // zoom out at the centre
				case 32926: ZoomBack(); return true;
				case 32854: Draw(); return true;                                // redraw
				case 32807: return active != null && lastRaster != "" && LoadRaster(active, lastRaster, lastRasterCommand); // load raster: with no dialog, what the last load loaded
				case 33032: if (active != null) Delete(active, "POLYGON", true); return active != null;
				case 32784: if (active != null) Delete(active, "ARC", true); return active != null;
				case 33033: if (active != null) Delete(active, "POLYGON", false); return active != null;   // delete all polygons
				case 57643: return Restore(undo, redo);
				case 57644: return Restore(redo, undo);
				case 57634: return Copy(null, false);
				case 57635: return Copy(null, true);
				case 57637: return Paste(null);
				case 32823: dotGridOpen = false; return true;                  // delete the dot grid
				default:
					// The engine's tools: measure, identify, the polygon editing tools, the magic wand.
					int[] ids = { 32858, 32859, 32860, 33374, 33025, 33026, 33027, 33028, 33029, 33612 }, states = { 70, 71, 72, 193, 120, 121, 122, 100, 102, 200 };
					if (Array.IndexOf(ids, id) >= 0) SetState(states[Array.IndexOf(ids, id)]);
					return true;
			}
		}

		#endregion

		#region State changes

		private Theme Find(string name)
		{
			return themes.FirstOrDefault(x => x.Name.Equals(name, StringComparison.OrdinalIgnoreCase));
		}

		private void Select(Theme th, FeatureSet set, List<Feature> chosen, string mode)
		{
			bool add = mode.Equals("ADD", StringComparison.OrdinalIgnoreCase);
			foreach (Feature f in set.Features) f.Selected = (add && f.Selected) || chosen.Contains(f);
			set.Cursor = set.Features.FindIndex(f => f.Selected);
			Fire(Fired.SelectionChanged, th.Name, set == th.Sets["POINT"] ? "POINT" : set == th.Sets["ARC"] ? "ARC" : "POLYGON");
		}

		private void Delete(Theme th, string kind, bool onlySelected)
		{
			FeatureSet set = th.Sets[kind];
			Remember();
			set.Features.RemoveAll(f => !onlySelected || f.Selected);
			set.Cursor = -1;
			modified = true;
			Fire(Fired.FeaturesDeleted, th.Name, kind.ToLowerInvariant(), onlySelected ? "selection" : "all");
		}

		/// <summary>Copies the selected features of the active theme, or all when none is selected (of one kind, or of all kinds).</summary>
		private bool Copy(string kind, bool cut)
		{
			if (active == null) return false;
			clipboard = new Dictionary<string, FeatureSet>();
			foreach (string k in Kinds.Where(x => kind == null || x == kind))
			{
				FeatureSet from = active.Sets[k], copy = new FeatureSet(from.ShapeType);
				copy.Fields.AddRange(from.Fields);
				bool some = from.Selected.Any();   // with none selected, all are taken
				foreach (Feature f in some ? from.Selected : from.Features) CopyInto(copy, f);
				clipboard[k] = copy;
				if (cut) Delete(active, k, some);
			}
			return true;
		}

		private bool Paste(string kind)
		{
			if (active == null) return false;
			Remember();
			foreach (var c in clipboard.Where(x => kind == null || x.Key == kind))
			{
				FeatureSet to = active.Sets[c.Key];
				foreach (Field f in c.Value.Fields) if (to.Find(f.Name) == null) to.Fields.Add(f);
				foreach (Feature f in c.Value.Features) CopyInto(to, f);
			}
			modified = true;
			return true;
		}

		private static void CopyInto(FeatureSet to, Feature f)
		{
			Feature copy = to.Add(f.Shape);
			foreach (var v in f.Values) copy.Values[v.Key] = v.Value;
		}

		/// <summary>Gives a feature the values of another, adding the fields of the other's set that its own set lacks.</summary>
		private static void CopyValues(FeatureSet to, Feature copy, Feature f, FeatureSet from = null)
		{
			foreach (Field fd in (from ?? to).Fields.Where(x => to.Find(x.Name) == null).ToList()) to.Fields.Add(fd);
			foreach (var v in f.Values) copy.Values[v.Key] = v.Value;
		}

		/// <summary>Two lines through the same points, in either direction.</summary>
		private static bool SameLine(Feature a, Feature b)
		{
			Func<Feature, string> key = f => string.Join(";", f.Parts().SelectMany(p => Enumerable.Range(0, p.Length / 2).Select(i => p[2 * i] + " " + p[2 * i + 1])).Distinct().OrderBy(x => x));
			return key(a) == key(b);
		}

		/// <summary>The features of every theme before a change, for undo (57643); redo (57644) takes back an undo.</summary>
		private void Remember()
		{
			undo.Add(Snapshot());
			redo.Clear();
		}

		private Dictionary<FeatureSet, List<Feature>> Snapshot() { return themes.SelectMany(x => x.Sets.Values).ToDictionary(x => x, x => x.Features.ToList()); }

		private bool Restore(List<Dictionary<FeatureSet, List<Feature>>> from, List<Dictionary<FeatureSet, List<Feature>>> to)
		{
			if (from.Count == 0) return false;
			to.Add(Snapshot());
			foreach (var s in from[from.Count - 1]) { s.Key.Features.Clear(); s.Key.Features.AddRange(s.Value); s.Key.Cursor = -1; }
			from.RemoveAt(from.Count - 1);
			modified = true;
			return true;
		}

		private bool LoadRaster(Theme th, string file, string command)
		{
			string info = RasterInfo(file);
			if (info == "") return false;
			double[] v = info.Split(' ').Select(s => double.Parse(s, Inv)).ToArray();
			th.Raster = file;
			th.RasterDepth = (int)v[2];
			th.RasterBox = new[] { v[3], v[4], v[3] + v[1] * v[5], v[4] + v[0] * v[5] };
			lastPortion = After(command, "-PORTION", 4);
			lastTranslate = After(command, "-TRANSLATE", 3);
			lastRaster = file;
			lastRasterCommand = command;
			return true;
		}

		/// <summary>Writes into each polygon the mean of the band (0 R, 1 G, 2 B) over the raster cells whose centres lie inside it, "" where none does.</summary>
		private static void Average(Theme raster, int band, FeatureSet polygons, string attribute)
		{
			using (var s = File.OpenRead(raster.Raster))
			using (var image = new Bitmap(s))
			{
				double[] box = raster.RasterBox;
				double cx = (box[2] - box[0]) / image.Width, cy = (box[3] - box[1]) / image.Height;
				foreach (Feature f in polygons.Features)
				{
					var values = new List<double>();
					for (int r = 0; r < image.Height; r++)
						for (int c = 0; c < image.Width; c++)
							if (f.Contains(box[0] + (c + 0.5) * cx, box[3] - (r + 0.5) * cy))
							{
								Color p = image.GetPixel(c, r);
								values.Add(band == 1 ? p.G : band == 2 ? p.B : p.R);
							}
					f.Values[attribute] = values.Count == 0 ? "" : values.Average().ToString("R", Inv);
				}
			}
		}

		/// <summary>"rows columns depth xmin ymin cellsize" of an image, placed by its world file when it has one.</summary>
		private static string RasterInfo(string file)
		{
			if (!File.Exists(file)) return "";
			int rows, cols, depth;
			try
			{
				using (var s = File.OpenRead(file))
				using (Image img = Image.FromStream(s, false, false))
				{
					rows = img.Height; cols = img.Width;
					depth = Image.GetPixelFormatSize(img.PixelFormat);
				}
			}
			catch (Exception) { return ""; }
			depth = depth == 32 ? 24 : depth == 64 ? 48 : depth;
			double xmin = 0, ymin = 0, cell = 1;
			string ext = Path.GetExtension(file);
			string world = new[] { ext.Length > 2 ? "." + ext[1] + ext[ext.Length - 1] + "w" : "", ext + "w", ".wld" }
				.Select(e => Path.ChangeExtension(file, e)).FirstOrDefault(File.Exists);
			if (world != null)
			{
				double[] w = File.ReadAllLines(world).Take(6).Select(l => double.Parse(l.Trim(), Inv)).ToArray();
				cell = w[0];
				xmin = w[4] - w[0] / 2;
				ymin = w[5] - w[3] / 2 + w[3] * rows;
			}
			return string.Join(" ", new object[] { rows, cols, depth, xmin.ToString("R", Inv), ymin.ToString("R", Inv), cell.ToString("R", Inv) });
		}

		private void SetState(int state)
		{
			bool changed = state != interactState;
			interactState = state;
			drawn.Clear();
			if (!changed) return;
			events.Raise(s => s.InteractStateChanged(state));
			Fire(Fired.InteractStateChanged, state.ToString(Inv));
		}

		private void Fire(Fired id, params string[] args)
		{
			string message = "activex_connector_fire_event " + (int)id + (args.Length > 0 ? " " + string.Join("\n", args) : "");
			events.Raise(s => s.MessageChange(message));
		}

		/// <summary>A redraw: DrawingStarted, the Paint event when wanted, DrawingFinished; none while redraw is off.</summary>
		private void Draw()
		{
			if (!Redraw) return;
			events.Raise(s => s.DrawingStarted());
			if (PaintEventWanted) events.Raise(s => s.Paint(0, 0, 0, ClientW(), ClientH()));
			Invalidate();
			events.Raise(s => s.DrawingFinished());
		}

		#endregion

		#region Extent and zoom history

		private bool ZoomBy(double factor)
		{
			double cx = (extent[0] + extent[2]) / 2, cy = (extent[1] + extent[3]) / 2, w = Width2() * factor / 2, h = Height2() * factor / 2;
			return Zoom(new[] { cx - w, cy - h, cx + w, cy + h });
		}

		private bool Zoom(double[] e)
		{
			if (e == null) return false;
			if (e[2] <= e[0]) { e[0] -= 0.5; e[2] += 0.5; }
			if (e[3] <= e[1]) { e[1] -= 0.5; e[3] += 0.5; }
			history.RemoveRange(historyAt + 1, history.Count - historyAt - 1);
			history.Add(e);
			historyAt = history.Count - 1;
			ShowExtent(e);
			return true;
		}

		private void ShowExtent(double[] e)
		{
			extent = (double[])e.Clone();
			double scale = CurrentScale();
			events.Raise(s => s.ExtentChange(e[0], e[1], e[2], e[3], scale));
			Fire(Fired.ExtentsChanged, e.Select(v => v.ToString("R", Inv)).Concat(new[] { scale.ToString("R", Inv) }).ToArray());
			Draw();
		}

		public bool ZoomBackIsValid() { return historyAt > 0; }
		public bool ZoomForwardIsValid() { return historyAt < history.Count - 1; }
		public void ZoomBack() { if (ZoomBackIsValid()) ShowExtent(history[--historyAt]); }
		public void ZoomForward() { if (ZoomForwardIsValid()) ShowExtent(history[++historyAt]); }
		public void MultiWindowZoomHistoryReset() { history.Clear(); historyAt = -1; }

		private double Width2() { return extent[2] - extent[0]; }
		private double Height2() { return extent[3] - extent[1]; }
		private int ClientW() { return Math.Max(1, ClientSize.Width); }
		private int ClientH() { return Math.Max(1, ClientSize.Height); }

		/// <summary>The map scale: ground width over screen width at 96 pixels an inch.</summary>
		private double CurrentScale() { return Width2() / (ClientW() * 0.0254 / 96); }

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (e.Button == MouseButtons.Left && interactState == 113 && drawn.Count > 0) drawn.Add(World(e.X, e.Y));
			if (!EnableMouseMove) return;
			string x = (extent[0] + e.X * Width2() / ClientW()).ToString("R", Inv), y = (extent[3] - e.Y * Height2() / ClientH()).ToString("R", Inv);
			events.Raise(s => s.CoordinateChange(x, y));
			Fire(Fired.CoordChange, x, y);
		}

		/// <summary>The points of a drawn line, one a pixel.</summary>
		private List<double[]> Stroke(List<double[]> points)
		{
			double step = Width2() / ClientW();
			var path = new List<double[]>(points);
			for (int i = 1; i < points.Count; i++)
			{
				double[] p = points[i - 1], q = points[i];
				int n = (int)(Math.Sqrt(Math.Pow(q[0] - p[0], 2) + Math.Pow(q[1] - p[1], 2)) / step);
				for (int k = 1; k < n; k++) path.Add(new[] { p[0] + (q[0] - p[0]) * k / n, p[1] + (q[1] - p[1]) * k / n });
			}
			return path;
		}

		private double[] World(int x, int y) { return new[] { extent[0] + x * Width2() / ClientW(), extent[3] - y * Height2() / ClientH() }; }

		// The engine's mouse tools on the active theme's polygons, in world coordinates: the box
		// (110) and rubber (113) selections and the line (70) and rectangle (71) measures are dragged;
		// the polygon selection (111) and measure (72) are clicked point by point and closed by a
		// double click. Measures are reported by MeasuredLine / MeasuredRect; a polygon's area comes
		// as MeasuredLine(area, -1, -1, -1), the form the program reads as an area.
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button != MouseButtons.Left) return;
			if (interactState != 111 && interactState != 72) drawn.Clear();
			drawn.Add(World(e.X, e.Y));
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (e.Button != MouseButtons.Left || drawn.Count == 0 || interactState == 111 || interactState == 72) return;
			double[] a = drawn[0], b = World(e.X, e.Y);
			drawn.Add(b);
			if (interactState == 110 && active != null)
				Execute("THEME_SELECTION_BYRECT", new[] { "", active.Name, "POLYGON" }.Concat(a.Concat(b).Select(v => v.ToString("R", Inv))).ToList(), "");
			else if (interactState == 113 && active != null)
			{
				List<string> rule = Tokens(rubberExclude);   // attr op value: those polygons are left out
				FeatureSet set = active.Sets["POLYGON"];
				List<double[]> path = Stroke(drawn);
				Select(active, set, set.Features.Where(f => path.Any(p => f.Contains(p[0], p[1])) && !(rule.Count > 2 && Compare(f.Get(rule[0]), rule[1], rule[2]))).ToList(), "NEW");
			}
			else if (interactState == 70) events.Raise(x => x.MeasuredLine(a[0], a[1], b[0], b[1]));
			else if (interactState == 71) events.Raise(x => x.MeasuredRect(Math.Min(a[0], b[0]), Math.Min(a[1], b[1]), Math.Max(a[0], b[0]), Math.Max(a[1], b[1])));
			drawn.Clear();
		}

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			if (drawn.Count < 3 || (interactState != 111 && interactState != 72)) return;
			var area = new Feature { Shape = Feature.LineShape(5, new[] { drawn.SelectMany(p => p).Concat(drawn[0]).ToArray() }) };
			area.Box = Feature.BoxOf(area.Shape);
			double size = Math.Abs(Feature.Area(area.Parts()[0]));
			if (interactState == 72) events.Raise(x => x.MeasuredLine(size, -1, -1, -1));
			else if (active != null) Select(active, active.Sets["POLYGON"], active.Sets["POLYGON"].Features.Where(f => f.Box != null && area.Contains(f.Centre()[0], f.Centre()[1])).ToList(), "NEW");
			drawn.Clear();
		}

		/// <summary>A left click in the program's own coding states (40001-40003) is reported as event 36: 1, button, pixel x, pixel y.</summary>
		protected override void OnMouseClick(MouseEventArgs e)
		{
			base.OnMouseClick(e);
			if (e.Button == MouseButtons.Left && interactState >= 40001 && interactState <= 40003) Fire((Fired)36, "1", "0", e.X.ToString(Inv), e.Y.ToString(Inv));
		}

		#endregion

		#region Other members of the control

		public void OverviewRectAllProject() { commands.Add("OverviewRectAllProject"); }
		public void OverviewRectCoords(double xmin, double ymin, double xmax, double ymax) { commands.Add("OverviewRectCoords " + Text4(new[] { xmin, ymin, xmax, ymax })); }
		public void ReleaseCapture() { Capture = false; }
		public bool Test() { return true; }
		public bool TestDevEl() { return true; }
		public bool TestDevEl2() { return true; }
		public void SetCustomCursor(int CursorID) { commands.Add("SetCustomCursor " + CursorID); }
		public void Invalidate(int x, int y, int width, int height) { Invalidate(new Rectangle(x, y, width, height)); }
		public void EventoZoomRectStarted() { events.Raise(s => s.ZoomRectStarted()); }
		/// <summary>
		/// The call is only added to the command record and no dialog opens, whereas AboutBox on an
		/// ActiveX control shows that control's About dialog.
		/// </summary>
		public void AboutBox() { commands.Add("AboutBox"); }

		// The linked sub-windows of the multi-window mode: calls are recorded, the state is kept.
		private readonly object[] linked = new object[4];
		public void MultiWindowConnectControl1(object pControl) { linked[1] = pControl; }
		public void MultiWindowConnectControl2(object pControl) { linked[2] = pControl; }
		public void MultiWindowConnectControl3(object pControl) { linked[3] = pControl; }
		public void MultiWindowConnectMain(object pMain) { linked[0] = pMain; }
		public void MultiWindowDisconnectControl1() { linked[1] = null; }
		public void MultiWindowDisconnectControl2() { linked[2] = null; }
		public void MultiWindowDisconnectControl3() { linked[3] = null; }
		public void MultiWindowDisconnectMain() { linked[0] = null; }
		public void MultiWindowInvalidateControl() { Invalidate(); }
		public void MultiWindowLoadRaster(string ThemeName) { commands.Add("MultiWindowLoadRaster " + ThemeName); }
		public void MultiWindowLoadRasterEx(string ThemeName, string RasterFilePath, int ULX, int ULY, int LRX, int LRY) { commands.Add("MultiWindowLoadRasterEx " + ThemeName + " " + RasterFilePath); }
		public void MultiWindowSyncMain() { commands.Add("MultiWindowSyncMain"); }
		public void MultiWindowSyncControlled(int OrigSubwindowNumber) { commands.Add("MultiWindowSyncControlled " + OrigSubwindowNumber); }
		public void MultiWindowSync(bool doForceSync) { commands.Add("MultiWindowSync " + doForceSync); }
		public void MultiWindowRasterCoordSetup() { commands.Add("MultiWindowRasterCoordSetup"); }
		public void MultiWindowUnloadRaster() { commands.Add("MultiWindowUnloadRaster"); }

		/// <summary>Writes the multi-window settings as NAME=VALUE lines.</summary>
		public bool MultiWindowSaveState(string ProjectPath)
		{
			File.WriteAllLines(ProjectPath, GetType().GetProperties().Where(p => p.Name.StartsWith("MultiWindow")).Select(p => p.Name + "=" + p.GetValue(this, null)));
			return true;
		}

		public bool MultiWindowLoadState(string ProjectPath)
		{
			if (!File.Exists(ProjectPath)) return false;
			foreach (string[] kv in File.ReadAllLines(ProjectPath).Select(l => l.Split(new[] { '=' }, 2)).Where(kv => kv.Length == 2))
			{
				var prop = GetType().GetProperty(kv[0]);
				if (prop != null && prop.Name.StartsWith("MultiWindow"))
					prop.SetValue(this, prop.PropertyType.IsEnum ? Enum.Parse(prop.PropertyType, kv[1]) : Convert.ChangeType(kv[1], prop.PropertyType, CultureInfo.CurrentCulture), null);
			}
			return true;
		}

		#endregion

		#region Parsing

		/// <summary>Blank-separated arguments; |text| is one argument that may hold blanks.</summary>
		private static List<string> Tokens(string s)
		{
			var t = new List<string>();
			for (int i = 0; i < s.Length;)
			{
				if (char.IsWhiteSpace(s[i])) { i++; continue; }
				if (string.CompareOrdinal(s, i, "|||", 0, 3) == 0 && (i + 3 == s.Length || char.IsWhiteSpace(s[i + 3]))) { t.Add(""); i += 3; continue; }   // an empty argument
				int end = s[i] == '|' ? s.IndexOf('|', i + 1) : i;
				if (s[i] == '|') { if (end < 0) end = s.Length; t.Add(s.Substring(i + 1, end - i - 1)); i = end + 1; continue; }
				while (end < s.Length && !char.IsWhiteSpace(s[end])) end++;
				t.Add(s.Substring(i, end - i));
				i = end;
			}
			return t;
		}

		private static string Arg(List<string> t, int i) { return i < t.Count ? t[i] : ""; }

		private static string Kind(string s)
		{
			s = (s ?? "").ToUpperInvariant();
			return s.StartsWith("POINT") ? "POINT" : s.StartsWith("ARC") ? "ARC" : s.StartsWith("POLYGON") ? "POLYGON" : null;
		}

		private static string KindOfFile(string shp)
		{
			using (var r = new BinaryReader(File.OpenRead(shp))) { r.BaseStream.Seek(32, SeekOrigin.Begin); int type = r.ReadInt32() % 10; return type == 3 ? "ARC" : type == 5 ? "POLYGON" : "POINT"; }
		}

		private static bool Flag(string s)
		{
			s = s.ToUpperInvariant();
			return s == "ON" || s == "YES" || s == "1" || s == "TRUE";
		}

		private static double[] Numbers(IList<string> t, int from, int count)
		{
			var v = new double[count];
			for (int i = 0; i < count; i++)
				if (from + i >= t.Count || !double.TryParse(t[from + i].Replace(',', '.'), NumberStyles.Float, Inv, out v[i])) return null;
			return v;
		}

		private static string Text4(double[] e) { return e == null ? "" : string.Join(" ", e.Select(v => v.ToString("R", Inv))); }

		/// <summary>The count values after a keyword of the command ("-PORTION 0 0 10 10"), "" when absent.</summary>
		private static string After(string command, string keyword, int count)
		{
			List<string> t = Tokens(command);
			int at = t.FindIndex(a => a.Equals(keyword, StringComparison.OrdinalIgnoreCase));
			return at < 0 ? "" : string.Join(" ", t.Skip(at + 1).Take(count).TakeWhile(a => !a.StartsWith("-")));
		}

		/// <summary>Compares numbers as numbers and anything else as text ignoring case.</summary>
		private static bool Compare(string value, string op, string to)
		{
			double a, b;
			int c = double.TryParse(value, NumberStyles.Float, Inv, out a) && double.TryParse(to, NumberStyles.Float, Inv, out b)
				? a.CompareTo(b) : string.Compare(value, to, StringComparison.OrdinalIgnoreCase);
			switch (op)
			{
				case "=": case "==": return c == 0;
				case "!=": case "<>": return c != 0;
				case "<": return c < 0;
				case ">": return c > 0;
				case "<=": return c <= 0;
				case ">=": return c >= 0;
				default: return false;
			}
		}

		/// <summary>
		/// The formulas of ADDITEM_FORMULA: if( condition , then , else ), comparisons (== != &lt; &gt;
		/// &lt;= &gt;=), &amp;&amp;, ||, parentheses, numbers and attribute names; true is 1, false 0.
		/// </summary>
		private sealed class Formula
		{
			private readonly List<string> tokens = new List<string>();
			private readonly FeatureSet set;
			private readonly Feature feature;
			private int at;

			public Formula(string text, FeatureSet set, Feature feature)
			{
				this.set = set;
				this.feature = feature;
				foreach (System.Text.RegularExpressions.Match m in System.Text.RegularExpressions.Regex.Matches(text, @"==|!=|<>|<=|>=|&&|\|\||[<>(),]|[^\s<>(),=!&|]+"))
					tokens.Add(m.Value);
			}

			public string Value() { return Or(); }

			private string Next { get { return at < tokens.Count ? tokens[at] : ""; } }

			private string Or()
			{
				string v = And();
				while (Next == "||") { at++; string w = And(); v = True(v) || True(w) ? "1" : "0"; }
				return v;
			}

			private string And()
			{
				string v = Comparison();
				while (Next == "&&") { at++; string w = Comparison(); v = True(v) && True(w) ? "1" : "0"; }
				return v;
			}

			private string Comparison()
			{
				string v = Primary();
				if (new[] { "==", "!=", "<>", "<", ">", "<=", ">=" }.Contains(Next)) { string op = tokens[at++]; v = Compare(v, op, Primary()) ? "1" : "0"; }
				return v;
			}

			private string Primary()
			{
				string token = Next;
				at++;
				if (token == "(") { string v = Or(); at++; return v; }
				// CRC_NAME stands for a checksum of attribute NAME's text: its value compares the same way
				if (token.StartsWith("CRC_", StringComparison.OrdinalIgnoreCase) && set.Find(token.Substring(4)) != null) return feature.Get(token.Substring(4));
				if (!token.Equals("if", StringComparison.OrdinalIgnoreCase) || Next != "(") return set.Find(token) != null ? feature.Get(token) : token;
				at++;
				string condition = Or(); at++;
				string then = Or(); at++;
				string otherwise = Or(); at++;
				return True(condition) ? then : otherwise;
			}

			private static bool True(string v) { return v != "" && v != "0"; }
		}

		#endregion
	}
}
