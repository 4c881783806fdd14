/*
 * Delegate invoked for MouseDown with button, shift state and the pointer's pixel position.
 */
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[ComVisible(false)]
	public delegate void _DBarcodeXEvents_MouseDownEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
}
