/*
 * Declares the dispatch-only interface through which the component's 23 operations are called,
 * each reached through IDispatch by its DispId rather than by a vtable slot. Every string
 * parameter is passed as an input-only BSTR. Each result is either an int, returned unchanged, or
 * a BSTR, converted into a managed string. Velmelin3baseClass implements this interface with the
 * same DispIds, so a call through either type on the same object reaches the same component
 * method.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace ObteRia
{
	/// <summary>
	/// The Guid is the interface identifier the runtime requests from the COM object.
	/// InterfaceIsIDispatch together with FDispatchable means members are invoked through
	/// IDispatch.Invoke. The DispId, not the order of declaration here, decides which component
	/// method runs.
	/// </summary>
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	[Guid("F48760EC-0701-431B-9A97-FC57E1D40096")]
	public interface _DVelmelin3base
	{
		/// <summary>
		/// [In] on the BSTR argument means the marshaler copies the string to the component but
		/// copies nothing back.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int LegendLoad([MarshalAs(UnmanagedType.BStr)] [In] string LegendFilePath);

		/// <summary>
		/// With a BStr return, the marshaler builds a new managed string from the returned BSTR and
		/// frees the native one.
		/// </summary>
		[DispId(2)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string Read([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int BmpTree([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int BmpTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(5)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string Explore([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// Three strings are passed by position: property name, property value, query. FindAll at
		/// DispId 7 uses the same order.
		/// </summary>
		[DispId(6)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string FindFirst([MarshalAs(UnmanagedType.BStr)] [In] string PropertyName, [MarshalAs(UnmanagedType.BStr)] [In] string PropertyValue, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(7)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string FindAll([MarshalAs(UnmanagedType.BStr)] [In] string PropertyName, [MarshalAs(UnmanagedType.BStr)] [In] string PropertyValue, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(8)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string Tree([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(9)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string TreePath([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(10)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string TreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(11)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string DotTree([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(12)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string DotTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// The Modified variants differ from DispIds 3 and 4 only by the trailing ModifyString
		/// argument.
		/// </summary>
		[DispId(13)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int BmpTreeModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		[DispId(14)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int BmpTreeValuesModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		/// <summary>
		/// The only member with no parameters.
		/// </summary>
		[DispId(15)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int LegendUnload();

		/// <summary>
		/// Combines a legend file path and a query in one call, whereas LegendLoad takes only the
		/// path.
		/// </summary>
		[DispId(16)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string LegendRead([MarshalAs(UnmanagedType.BStr)] [In] string LegendFilePath, [MarshalAs(UnmanagedType.BStr)] [In] string Query);

		[DispId(17)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int BmpClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathBMP);

		[DispId(18)]
		[return: MarshalAs(UnmanagedType.BStr)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		string DotClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query);

		/// <summary>
		/// DispIds 19 to 23 follow the shapes of the Bmp* members but take a text file path.
		/// </summary>
		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int PlainTree([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);

		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int PlainTreeValues([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int PlainTreeModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int PlainTreeValuesModified([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT, [MarshalAs(UnmanagedType.BStr)] [In] string ModifyString);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int PlainClasses([MarshalAs(UnmanagedType.BStr)] [In] string Query, [MarshalAs(UnmanagedType.BStr)] [In] string FilePathTXT);
	}
}
