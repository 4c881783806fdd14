/*
 * Delegate invoked on MouseUp with the same button, shift and pixel arguments as MouseDown.
 */
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[ComVisible(false)]
	public delegate void _DBarcodeXEvents_MouseUpEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
}
