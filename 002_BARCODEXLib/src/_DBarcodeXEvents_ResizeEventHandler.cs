/*
 * Delegate invoked when the control raises Resize; no size is passed.
 */
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[ComVisible(false)]
	public delegate void _DBarcodeXEvents_ResizeEventHandler();
}
