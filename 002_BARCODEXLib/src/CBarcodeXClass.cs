/*
 * Wraps a second COM class, separate from the control, whose three methods take every barcode
 * setting as arguments, so nothing needs to be set beforehand. The class holds no managed fields.
 * CreateBMP and CreatePNG write to a file, and GetPNGStream returns the image as a VARIANT.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FCanCreate)]
	[ClassInterface(ClassInterfaceType.None)]
	[Guid("CE03A5A5-1F88-4794-90B9-CD5AE5300DC5")]
	public class CBarcodeXClass : ICBarcodeX, CBarcodeX
	{
		/// <summary>
		/// Without PreserveSig, a failing HRESULT from the object is raised as an exception instead
		/// of being returned.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void CreateBMP([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize, int BackColor, int ForeColor);

		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		public virtual extern void CreatePNG([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize);

		/// <summary>
		/// The result is marshalled from a VARIANT, so callers receive whatever managed object it
		/// converts to and should check its type.
		/// </summary>
		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object GetPNGStream(int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize);
	}
}
