/*
 * Binds a managed class to a creatable COM control identified by the Guid on the class, so that
 * constructing it activates the component and each extern method forwards to it instead of running
 * managed code. None of the 23 methods has a body: the runtime marshals every string argument into
 * the call as a BSTR and turns each BSTR result back into a managed string. Twelve methods return
 * an int, and all but LegendUnload take a path or a query. Eleven return a string built from a
 * query and, for FindFirst, FindAll and LegendRead, extra inputs.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ObteRia
{
	/// <summary>
	/// ComImport tells the runtime that the implementation lives in the COM component registered
	/// under the Guid below. ComSourceInterfaces names the event source interface in a string where
	/// each entry ends with a null character and the list ends with a second one. FCanCreate and
	/// FControl mark the class as creatable and as a control. ClassInterfaceType.None stops the
	/// runtime from generating a class interface, so callers reach the members through the
	/// implemented interfaces.
	/// </summary>
	[ComImport]
	[ComSourceInterfaces("ObteRia._DVelmelin3baseEvents\0\0")]
	[Guid("50A39153-511B-4589-8CB1-2E68A0E0909A")]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
	[ClassInterface(ClassInterfaceType.None)]
	public class Velmelin3baseClass : _DVelmelin3base, Velmelin3base, _DVelmelin3baseEvents_Event
	{
		/// <summary>
		/// The DispId values from 1 to 23 must stay equal to those on _DVelmelin3base, because
		/// late-bound calls reach the component by these numbers and not by name.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int LegendLoad([MarshalAs(UnmanagedType.BStr)] [In] string LegendFilePath);

		/// <summary>
		/// The marshaler converts the BSTR the component returns into a managed string and releases
		/// the native copy, so callers hold no native memory.
		/// </summary>
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string Read([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// Takes a query and a bitmap file path. PreserveSig keeps the native signature, so the int
		/// comes back exactly as the component returns it.
		/// </summary>
		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int BmpTree([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int BmpTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(5)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string Explore([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// Arguments are property name, property value, then query. Dispatch arguments are matched
		/// by position, so reordering them here would hand each value to the wrong parameter.
		/// </summary>
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string FindFirst([MarshalAs(UnmanagedType.BStr)] [In] string PropertyName, [MarshalAs(UnmanagedType.BStr)] [In] string PropertyValue, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(7)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string FindAll([MarshalAs(UnmanagedType.BStr)] [In] string PropertyName, [MarshalAs(UnmanagedType.BStr)] [In] string PropertyValue, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string Tree([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(9)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string TreePath([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(10)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string TreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(11)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string DotTree([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(12)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string DotTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// Same first two arguments as BmpTree, with ModifyString added as a third positional
		/// argument.
		/// </summary>
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int BmpTreeModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int BmpTreeValuesModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		/// <summary>
		/// Takes no arguments. Its int result is returned as the component gives it.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int LegendUnload();

		/// <summary>
		/// Unlike LegendLoad, takes the legend path together with a query in one call and returns a
		/// string instead of an int.
		/// </summary>
		[DispId(16)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string LegendRead([MarshalAs(UnmanagedType.BStr)] [In] string LegendFilePath, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int BmpClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(18)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern string DotClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// DispIds 19 to 23 mirror BmpTree, BmpTreeValues, their Modified forms and BmpClasses,
		/// with a text file path in place of the bitmap path.
		/// </summary>
		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int PlainTree([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int PlainTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int PlainTreeModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int PlainTreeValuesModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		/// <summary>
		/// Last DispId in the sequence. A new member needs a DispId not already used here or on
		/// _DVelmelin3base.
		/// </summary>
		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int PlainClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);
	}
}
