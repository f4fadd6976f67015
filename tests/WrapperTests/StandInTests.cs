using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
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

		public void Dispose()
		{
			form.Dispose();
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
			// Runs the queued window messages so showing the form has finished before any
			// assertion.
			Application.DoEvents();
		}

		[Fact]
		public void FormWithTheThreeControlsShows()
		{
			Show(new AxTNxeditor(), new AxImageViewer(), new AxVelmelin3base());
			Assert.True(form.Visible);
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
			// The first four numbers, 10 20 30 60, become xmin, ymin, xmax and ymax; the trailing
			// 0 is not part of the extent.
			editor.TNLexecute("ZOOM_WINDOW 10 20 30 60 0");

			// The bar-delimited layer name arrives as a second line after the theme name.
			Assert.Contains("activex_connector_fire_event 11 Theme1\n" + "Main Layer", messages);
			Assert.Equal(new[] { 10.0, 20, 30, 60 }, new[] { extent.xmin, extent.ymin, extent.xmax, extent.ymax });
			// Querying the extent returns the same four numbers, each preceded by a space.
			Assert.Equal(" 10 20 30 60", editor.TNLrequest("ZOOM_CURREXTREME"));
		}
	}
}
