// STAND-IN: ActiveX hosting (System.Windows.Forms.AxHost) for Mono, where AxHost is not
// implemented. This file is compiled into each Ax wrapper (001, 002, 003) and there takes the
// place of the framework's AxHost (warning CS0436), so the wrappers build unchanged. There is no
// COM here: the control for a wrapper's CLSID is the class of a loaded assembly, or of a .dll
// beside the program, that carries that Guid (the stand-ins in stubs/ActiveX), and its events
// reach the wrapper through the connection points that it offers.
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.InteropServices.ComTypes;

namespace System.Windows.Forms
{
	public abstract class AxHost : Control, ISupportInitialize
	{
		private readonly Guid clsid;
		private object instance;
		private State ocxState;

		protected AxHost(string clsid)
		{
			this.clsid = new Guid(clsid);
		}

		/// <summary>The control object once it is created (null before).</summary>
		protected object GetOcx()
		{
			return instance;
		}

		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public State OcxState
		{
			get { return ocxState; }
			set { ocxState = value; }
		}

		protected virtual void AttachInterfaces() { }
		protected virtual void CreateSink() { }
		protected virtual void DetachSink() { }

		protected delegate void AboutBoxDelegate();
		private AboutBoxDelegate aboutBox;

		protected void SetAboutBoxDelegate(AboutBoxDelegate d)
		{
			aboutBox = d;
		}

		public void ShowAboutBox()
		{
			if (aboutBox != null) aboutBox();
		}

		public void BeginInit() { }

		/// <summary>As the designer ends the initialisation, the control is created.</summary>
		public void EndInit()
		{
			CreateOcx();
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			CreateOcx();
		}

		/// <summary>
		/// Makes the control for the CLSID, hands it to AttachInterfaces and CreateSink; a control
		/// that is itself a Control is shown inside the host.
		/// </summary>
		private void CreateOcx()
		{
			if (instance != null) return;
			Type type = FindClass(clsid);
			if (type == null)
				throw new InvalidOperationException("No control is registered for CLSID {" + clsid + "}");
			instance = Activator.CreateInstance(type);
			Control view = instance as Control;
			if (view != null)
			{
				view.Dock = DockStyle.Fill;
				Controls.Add(view);
			}
			AttachInterfaces();
			CreateSink();
		}

		protected override void Dispose(bool disposing)
		{
			if (disposing && instance != null)
			{
				DetachSink();
				IDisposable d = instance as IDisposable;
				instance = null;
				if (d != null) d.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>Finds the class with this Guid, as CreateObject finds one by its ProgId.</summary>
		private static Type FindClass(Guid clsid)
		{
			Func<Assembly, Type> search = a =>
			{
				Type[] types;
				try { types = a.GetTypes(); }
				catch (ReflectionTypeLoadException e) { types = e.Types.Where(t => t != null).ToArray(); }
				return types.FirstOrDefault(t => t.IsClass && !t.IsAbstract && !t.IsImport && t.GUID == clsid
					&& t.IsDefined(typeof(Runtime.InteropServices.GuidAttribute), false));
			};
			foreach (Assembly a in AppDomain.CurrentDomain.GetAssemblies())
			{
				Type t = search(a);
				if (t != null) return t;
			}
			foreach (string file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll"))
			{
				Assembly a;
				try { a = Assembly.LoadFrom(file); }
				catch (Exception) { continue; }
				Type t = search(a);
				if (t != null) return t;
			}
			return null;
		}

		public static Color GetColorFromOleColor(uint color)
		{
			return ColorTranslator.FromOle(unchecked((int)color));
		}

		public static uint GetOleColorFromColor(Color color)
		{
			return unchecked((uint)ColorTranslator.ToOle(color));
		}

		[AttributeUsage(AttributeTargets.Class, Inherited = false)]
		public sealed class ClsidAttribute : Attribute
		{
			private readonly string val;

			public ClsidAttribute(string clsid)
			{
				val = clsid;
			}

			public string Value
			{
				get { return val; }
			}
		}

		public enum ActiveXInvokeKind
		{
			MethodInvoke,
			PropertyGet,
			PropertySet
		}

		public class InvalidActiveXStateException : Exception
		{
			public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
				: base("The ActiveX control is not created: " + name + " (" + kind + ")")
			{
			}
		}

		/// <summary>The control's saved state, as the designer hands it in; kept as is.</summary>
		[Serializable]
		public class State
		{
		}

		/// <summary>
		/// Connects a sink to the connection point of the source for the event interface, the
		/// source being a control that offers IConnectionPointContainer.
		/// </summary>
		public class ConnectionPointCookie
		{
			private IConnectionPoint connectionPoint;
			private int cookie;

			public ConnectionPointCookie(object source, object sink, Type eventInterface)
			{
				IConnectionPointContainer container = source as IConnectionPointContainer;
				if (container == null)
					throw new ArgumentException("The source offers no connection points", "source");
				Guid iid = eventInterface.GUID;
				container.FindConnectionPoint(ref iid, out connectionPoint);
				if (connectionPoint == null)
					throw new ArgumentException("The source has no connection point for " + eventInterface.Name, "eventInterface");
				connectionPoint.Advise(sink, out cookie);
			}

			public void Disconnect()
			{
				if (connectionPoint == null) return;
				connectionPoint.Unadvise(cookie);
				connectionPoint = null;
			}
		}
	}
}
