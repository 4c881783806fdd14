/*
 * Gives .NET callers add_/remove_ pairs for the six control events. ComEventInterface ties the
 * interface to the source interface _DBarcodeXEvents and to _DBarcodeXEvents_EventProvider, which
 * the runtime uses to carry out these calls on a COM object. It carries the same GUID as
 * _DBarcodeXEvents.
 */
using System;
using System.Runtime.InteropServices;

namespace BARCODEXLib
{
	[Guid("8E515446-86DF-11D3-A630-444553540001")]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DBarcodeXEvents), typeof(_DBarcodeXEvents_EventProvider))]
	[ComVisible(false)]
	public interface _DBarcodeXEvents_Event
	{
		void add_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler);

		void remove_MouseDown(_DBarcodeXEvents_MouseDownEventHandler handler);

		void add_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler);

		void remove_MouseMove(_DBarcodeXEvents_MouseMoveEventHandler handler);

		void add_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler);

		void remove_MouseUp(_DBarcodeXEvents_MouseUpEventHandler handler);

		void add_Resize(_DBarcodeXEvents_ResizeEventHandler handler);

		void remove_Resize(_DBarcodeXEvents_ResizeEventHandler handler);

		void add_Click(_DBarcodeXEvents_ClickEventHandler handler);

		void remove_Click(_DBarcodeXEvents_ClickEventHandler handler);

		void add_DblClick(_DBarcodeXEvents_DblClickEventHandler handler);

		void remove_DblClick(_DBarcodeXEvents_DblClickEventHandler handler);
	}
}
