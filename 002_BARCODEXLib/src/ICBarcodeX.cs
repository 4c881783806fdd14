/*
 * Declares the dual interface that CBarcodeXClass implements. FDual allows calls through the
 * vtable in declared order or by DispId through IDispatch, so both the member order and the
 * DispIds must match the COM class.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace BARCODEXLib
{
	[Guid("D89C268B-9C79-473C-AFF1-723FDE210396")]
	[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
	[ComImport]
	public interface ICBarcodeX
	{
		/// <summary>
		/// Colors are plain ints here, so a color with the top bit set, such as 0x80000000, must be
		/// passed as a negative int.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void CreateBMP([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize, int BackColor, int ForeColor);

		/// <summary>
		/// Takes no color parameters, so PNG colors cannot be chosen through this interface.
		/// </summary>
		[DispId(2)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		void CreatePNG([MarshalAs(UnmanagedType.BStr)] string Filename, int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object GetPNGStream(int Type, [MarshalAs(UnmanagedType.BStr)] string Caption, int ShowText, int Width, int Height, int Flags, [MarshalAs(UnmanagedType.BStr)] string FontName, int FontSize);
	}
}
