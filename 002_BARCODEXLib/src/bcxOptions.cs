namespace BARCODEXLib
{
	/// <summary>
	/// The option bits of _DBarcodeX.Flags.
	/// </summary>
	public enum bcxOptions
	{
		/// <summary>
		/// Stretches the barcode over the whole control.
		/// </summary>
		bcxFitBarcode = 1
	}
}
