// STAND-IN: the ImageViewer ActiveX control (CLSID 37A4644C-E1DC-49BE-BAAB-D24317F48DF1), which
// shows an image file and lets the user zoom and pan it. It shows the file it is given (a file
// that is no image, such as the legend engine's plain-text graphs, is shown as its text), keeps
// the zoom history that ZoomPrevious/ZoomNext walk, follows the mouse in the interact mode set,
// and raises CoordinateChanged (image coordinates under the mouse) and ZoomChanged.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;
using IMAGEVIEWERLib;

namespace ActiveXStandIns
{
	[Guid("37A4644C-E1DC-49BE-BAAB-D24317F48DF1")]
	public class ImageViewerStandIn : Control, _DImageViewer, IConnectionPointContainer
	{
		private readonly ConnectionPoints points = new ConnectionPoints();
		private readonly ConnectionPoint<_DImageViewerEvents> events;
		private readonly List<RectangleF> history = new List<RectangleF>();
		private readonly Dictionary<string, string> tooltips = new Dictionary<string, string>();
		private int historyAt = -1;
		private Bitmap image;
		private RectangleF view;   // the part of the image shown, in image pixels
		private InteractModeValue mode = InteractModeValue.ZOOM_RECT;
		private Point? pressed;

		public ImageViewerStandIn()
		{
			events = points.Add<_DImageViewerEvents>();
			DoubleBuffered = true;
			BackColor = Color.White;
		}

		public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP) { points.FindConnectionPoint(ref riid, out ppCP); }
		public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum) { points.EnumConnectionPoints(out ppEnum); }

		/// <summary>Screen pixels per image pixel; setting it zooms about the centre.</summary>
		double _DImageViewer.Scale
		{
			get { return view.Width > 0 ? ClientW() / view.Width : 1; }
			set { if (value > 0) ZoomTo(Around(view.X + view.Width / 2, view.Y + view.Height / 2, (float)(ClientW() / value))); }
		}

		public bool TooltipEnabled { get; set; }
		public int TooltipDelay { get; set; }
		public int ImageWidth { get; set; }
		public int ImageHeight { get; set; }

		public bool ImageLoad(string ImageFilePath)
		{
			Bitmap loaded;
			try { using (Image file = Image.FromFile(ImageFilePath)) loaded = new Bitmap(file); }
			catch (Exception)
			{
				if (!File.Exists(ImageFilePath)) return false;
				loaded = TextImage(File.ReadAllLines(ImageFilePath));
			}
			ImageUnload();
			image = loaded;
			ImageWidth = image.Width;
			ImageHeight = image.Height;
			ZoomAll();
			return true;
		}

		public void ImageUnload()
		{
			if (image != null) image.Dispose();
			image = null;
			history.Clear();
			historyAt = -1;
			view = RectangleF.Empty;
			Invalidate();
		}

		public void ZoomAll() { if (image != null) ZoomTo(new RectangleF(0, 0, image.Width, image.Height)); }
		public void ZoomIn() { ZoomTo(Around(view.X + view.Width / 2, view.Y + view.Height / 2, view.Width / 2)); }
		public void ZoomOut() { ZoomTo(Around(view.X + view.Width / 2, view.Y + view.Height / 2, view.Width * 2)); }
		public void ZoomRect(double xmin, double ymin, double xmax, double ymax) { ZoomTo(RectangleF.FromLTRB((float)Math.Min(xmin, xmax), (float)Math.Min(ymin, ymax), (float)Math.Max(xmin, xmax), (float)Math.Max(ymin, ymax))); }
		public bool ZoomPreviousIsAvailable() { return historyAt > 0; }
		public bool ZoomNextIsAvailable() { return historyAt < history.Count - 1; }
		public void ZoomPrevious() { if (ZoomPreviousIsAvailable()) Show(history[--historyAt]); }
		public void ZoomNext() { if (ZoomNextIsAvailable()) Show(history[++historyAt]); }
		public void SetInteractMode(InteractModeValue Mode) { mode = Mode; }
		public int GetInteractMode() { return (int)mode; }
		public void TooltipAdd(string Name, string Value) { tooltips[Name] = Value; }
		public object GetIDispatch() { return this; }
		/// <summary>
		/// The body is empty, so no dialog opens here, whereas AboutBox on an ActiveX control shows
		/// that control's About dialog.
		/// </summary>
		public void AboutBox() { }

		public void ConvertWorld2Device(double x, double y, ref int dx, ref int dy)
		{
			dx = (int)Math.Round((x - view.X) * ClientW() / view.Width);
			dy = (int)Math.Round((y - view.Y) * ClientH() / view.Height);
		}

		public void ConvertDevice2World(int dx, int dy, ref double x, ref double y)
		{
			x = view.X + dx * view.Width / ClientW();
			y = view.Y + dy * view.Height / ClientH();
		}

		/// <summary>A new view, widened to the window's proportions, goes on the history after the current one.</summary>
		private void ZoomTo(RectangleF r)
		{
			if (image == null || r.Width <= 0 || r.Height <= 0) return;
			float aspect = (float)ClientH() / ClientW();
			if (r.Height < r.Width * aspect) r.Inflate(0, (r.Width * aspect - r.Height) / 2);
			else r.Inflate((r.Height / aspect - r.Width) / 2, 0);
			history.RemoveRange(historyAt + 1, history.Count - historyAt - 1);
			history.Add(r);
			historyAt = history.Count - 1;
			Show(r);
		}

		private void Show(RectangleF r)
		{
			view = r;
			Invalidate();
			double scale = ClientW() / r.Width;
			events.Raise(s => s.ZoomChanged(r.Left, r.Top, r.Right, r.Bottom, scale));
		}

		private RectangleF Around(float x, float y, float width)
		{
			float height = width * ClientH() / ClientW();
			return new RectangleF(x - width / 2, y - height / 2, width, height);
		}

		private PointF World(Point p)
		{
			double x = 0, y = 0;
			ConvertDevice2World(p.X, p.Y, ref x, ref y);
			return new PointF((float)x, (float)y);
		}

		private int ClientW() { return Math.Max(1, ClientSize.Width); }
		private int ClientH() { return Math.Max(1, ClientSize.Height); }

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (image != null && view.Width > 0) e.Graphics.DrawImage(image, ClientRectangle, view, GraphicsUnit.Pixel);
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			if (image == null) return;
			PointF w = World(e.Location);
			events.Raise(s => s.CoordinateChanged(w.X, w.Y));
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			pressed = e.Location;
		}

		/// <summary>Rectangle mode zooms to the dragged box, panning moves the view, the others zoom in (left) or out (right) at the click.</summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (image == null || pressed == null) return;
			PointF a = World(pressed.Value), b = World(e.Location);
			bool dragged = Math.Abs(e.X - pressed.Value.X) > 3 || Math.Abs(e.Y - pressed.Value.Y) > 3;
			pressed = null;
			if (mode == InteractModeValue.ZOOM_PANNING) ZoomTo(new RectangleF(view.X + a.X - b.X, view.Y + a.Y - b.Y, view.Width, view.Height));
			else if (mode == InteractModeValue.ZOOM_RECT && dragged) ZoomRect(a.X, a.Y, b.X, b.Y);
			else ZoomTo(Around(b.X, b.Y, e.Button == MouseButtons.Right ? view.Width * 2 : view.Width / 2));
		}

		private Bitmap TextImage(string[] lines)
		{
			using (var probe = new Bitmap(1, 1))
			using (Graphics measure = Graphics.FromImage(probe))
			{
				SizeF size = lines.Select(l => measure.MeasureString(l, Font)).Aggregate(new SizeF(1, 1), (s, l) => new SizeF(Math.Max(s.Width, l.Width), s.Height + l.Height));
				var bmp = new Bitmap((int)Math.Ceiling(size.Width) + 8, (int)Math.Ceiling(size.Height) + 8);
				using (Graphics g = Graphics.FromImage(bmp))
				{
					g.Clear(Color.White);
					g.DrawString(string.Join(Environment.NewLine, lines), Font, Brushes.Black, 4, 4);
				}
				return bmp;
			}
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing) ImageUnload();
			base.Dispose(disposing);
		}
	}
}
