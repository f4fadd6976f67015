using System;
using AxTNXEDITORLib;
using Xunit;

namespace WrapperTests
{
	public class WrapperStateTests
	{
		// Each wrapper holds its own AxHost stand-in, so its exception type is read from the wrapper.
		static Type InvalidState(Type wrapper)
		{
			return wrapper.Assembly.GetType("System.Windows.Forms.AxHost+InvalidActiveXStateException", true);
		}

		[Fact]
		public void MemberUsedBeforeTheControlIsAttachedThrows()
		{
			using (var editor = new AxTNxeditor())
			{
				var e = Assert.Throws(InvalidState(typeof(AxTNxeditor)), () => editor.TNLexecute("ZOOM_ALL"));
				Assert.Contains("TNLexecute", e.Message);
			}
		}
	}
}
