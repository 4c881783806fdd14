using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	/// <summary>
	/// The coclass interface of CBarcodeXClass: new CBarcodeX() makes a CBarcodeXClass.
	/// </summary>
	[CoClass(typeof(CBarcodeXClass))]
	[Guid("D89C268B-9C79-473C-AFF1-723FDE210396")]
	[ComImport]
	public interface CBarcodeX : ICBarcodeX
	{
	}
}
