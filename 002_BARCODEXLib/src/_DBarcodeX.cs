/*
 * Declares the dispatch-only interface of the barcode control. With InterfaceIsIDispatch, every
 * property access and call goes through IDispatch::Invoke by DispId, so the ids, not the member
 * order, bind each member. The control keeps its property values between calls, and the export
 * methods that take only a file name or size draw from them.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[Guid("8E515445-86DF-11D3-A630-444553540001")]
	[ComImport]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	[DefaultMember("_Caption")]
	public interface _DBarcodeX
	{
		/// <summary>
		/// A null string reaches the control as a null BSTR.
		/// </summary>
		[DispId(1)]
		string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

		/// <summary>
		/// The symbology number, in the order of the sample's type list.
		/// </summary>
		[DispId(2)]
		int BarcodeType { get; set; }

		/// <summary>
		/// Carried as a COM boolean; CreateBmpEx takes a parameter of the same name as an int.
		/// </summary>
		[DispId(3)]
		bool ShowText { get; set; }

		/// <summary>
		/// A combination of bcxOptions bits.
		/// </summary>
		[DispId(4)]
		int Flags { get; set; }

		/// <summary>
		/// The turn of the drawing in tenths of a degree: 0, 900, 1800 or 2700.
		/// </summary>
		[DispId(5)]
		int Orientation { get; set; }

		/// <summary>
		/// The picture of what the control shows.
		/// </summary>
		[DispId(6)]
		object Picture { [return: MarshalAs(UnmanagedType.IDispatch)] get; }

		/// <summary>
		/// PreserveSig returns the control's int unchanged, so callers inspect it themselves.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int Copy();

		[DispId(19)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int ShowProperties();

		/// <summary>
		/// Draws onto a device context that belongs to the caller, at x, y with size w by h.
		/// </summary>
		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int PaintAt(int hDC, int x, int y, int w, int h);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(-550)]
		void Refresh();

		/// <summary>
		/// Only a file name is passed, so the drawing reflects the properties set earlier.
		/// </summary>
		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CreateEMF([MarshalAs(UnmanagedType.BStr)] string Filename);

		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CreateBMP([MarshalAs(UnmanagedType.BStr)] string Filename, int Width, int Height);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int CreatePNG([MarshalAs(UnmanagedType.BStr)] string Filename, int Width, int Height);

		[DispId(24)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		int GetMinWidth();

		/// <summary>
		/// Colors are uint here, so a value with the top bit set stays positive, unlike the int
		/// colors of ICBarcodeX.CreateBMP.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(25)]
		int CreateBmpEx([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize, [ComAliasName("stdole.OLE_COLOR")] uint BackColor, [ComAliasName("stdole.OLE_COLOR")] uint ForeColor);

		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void AboutBox();
	}
}
