using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	/// <summary>
	/// The coclass interface of BarcodeXClass: new BarcodeX() makes a BarcodeXClass.
	/// </summary>
	[CoClass(typeof(BarcodeXClass))]
	[Guid("8E515445-86DF-11D3-A630-444553540001")]
	[ComImport]
	public interface BarcodeX : _DBarcodeX, _DBarcodeXEvents_Event
	{
	}
}
