/*
 * Exposes a COM barcode control as a .NET class whose extern members have no managed bodies. The
 * runtime creates the COM object for the class GUID and forwards each property access and call to
 * it by DispId. Export methods that take only a file name and size, such as CreateEMF, CreateBMP
 * and CreatePNG, draw from the control's current Caption, BarcodeType, ShowText, Flags and
 * Orientation, so set those first. CreateBmpEx instead takes its settings as arguments, and
 * handlers subscribe through the add_/remove_ pairs.
 */
using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace BARCODEXLib
{
	[ComSourceInterfaces("BARCODEXLib._DBarcodeXEvents\0\0")]
	[DefaultMember("_Caption")]
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl)]
	[Guid("8E515447-86DF-11D3-A630-444553540001")]
	[ComImport]
	public partial class BarcodeXClass : _DBarcodeX, BarcodeX, _DBarcodeXEvents_Event
	{
		/// <summary>
		/// The string crosses as a BSTR in both directions, and no managed check is made on its
		/// length or characters.
		/// </summary>
		[DispId(1)]
		public virtual extern string Caption { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }

		[DispId(2)]
		public virtual extern int BarcodeType { get; set; }

		[DispId(3)]
		public virtual extern bool ShowText { get; set; }

		[DispId(4)]
		public virtual extern int Flags { get; set; }

		[DispId(5)]
		public virtual extern int Orientation { get; set; }

		/// <summary>
		/// Read-only; the result is an IDispatch object typed as object, so callers cast it or use
		/// late binding to reach its members.
		/// </summary>
		[DispId(6)]
		public virtual extern object Picture { [return: MarshalAs(UnmanagedType.IDispatch)] get; }

		/// <summary>
		/// The members of _DBarcodeXEvents_Event; the runtime carries them out through
		/// _DBarcodeXEvents_EventProvider.
		/// </summary>
		public virtual extern void add_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler);

		/// <summary>
		/// Removal matches by delegate equality, so pass the same handler, or an equal delegate,
		/// that was given to add_MouseDown.
		/// </summary>
		public virtual extern void remove_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler);

		public virtual extern void add_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler);

		public virtual extern void remove_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler);

		public virtual extern void add_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler);

		public virtual extern void remove_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler);

		public virtual extern void add_Resize(_DBarcodeXEvents_ResizeEventHandler handler);

		public virtual extern void remove_Resize(_DBarcodeXEvents_ResizeEventHandler handler);

		public virtual extern void add_Click(_DBarcodeXEvents_ClickEventHandler handler);

		public virtual extern void remove_Click(_DBarcodeXEvents_ClickEventHandler handler);

		public virtual extern void add_DblClick(_DBarcodeXEvents_DblClickEventHandler handler);

		public virtual extern void remove_DblClick(_DBarcodeXEvents_DblClickEventHandler handler);

		/// <summary>
		/// PreserveSig hands back the control's int as the method result; its meaning is set by the
		/// control.
		/// </summary>
		[DispId(18)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int Copy();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(19)]
		public virtual extern int ShowProperties();

		/// <summary>
		/// hDC travels as a 32-bit int; x, y, w and h give the target rectangle on that context.
		/// </summary>
		[DispId(20)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int PaintAt(int hDC, int x, int y, int w, int h);

		/// <summary>
		/// Negative DispIds fall in the reserved stock range, which lets containers treat this as
		/// the standard Refresh.
		/// </summary>
		[DispId(-550)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void Refresh();

		[DispId(21)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int CreateEMF([MarshalAs(UnmanagedType.BStr)] string Filename);

		/// <summary>
		/// Only a file name and pixel size are passed, so set the barcode properties before
		/// calling.
		/// </summary>
		[DispId(22)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int CreateBMP([MarshalAs(UnmanagedType.BStr)] string Filename, int Width, int Height);

		[DispId(23)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int CreatePNG([MarshalAs(UnmanagedType.BStr)] string Filename, int Width, int Height);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[DispId(24)]
		public virtual extern int GetMinWidth();

		/// <summary>
		/// ShowText is an int here rather than the bool of the ShowText property, and both colors
		/// are OLE_COLOR values carried as uint.
		/// </summary>
		[DispId(25)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern int CreateBmpEx([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize, [ComAliasName("stdole.OLE_COLOR")] uint BackColor, [ComAliasName("stdole.OLE_COLOR")] uint ForeColor);

		/// <summary>
		/// Another stock-range DispId, so containers can offer it as the standard About box.
		/// </summary>
		[DispId(-552)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void AboutBox();
	}
}
