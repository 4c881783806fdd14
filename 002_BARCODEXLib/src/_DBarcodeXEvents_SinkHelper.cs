/*
 * Serves as the COM sink that the provider advises on the control. The provider fills only one
 * delegate slot per helper and stores the Advise cookie. When the control calls an event method,
 * the helper invokes that event's delegate if it is set and otherwise returns.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace BARCODEXLib
{
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DBarcodeXEvents_SinkHelper : _DBarcodeXEvents
	{
		public _DBarcodeXEvents_MouseDownEventHandler m_MouseDownDelegate;

		public _DBarcodeXEvents_MouseMoveEventHandler m_MouseMoveDelegate;

		public _DBarcodeXEvents_MouseUpEventHandler m_MouseUpDelegate;

		public _DBarcodeXEvents_ResizeEventHandler m_ResizeDelegate;

		public _DBarcodeXEvents_ClickEventHandler m_ClickDelegate;

		public _DBarcodeXEvents_DblClickEventHandler m_DblClickDelegate;

		/// <summary>
		/// Zero until the provider stores the value Advise returned.
		/// </summary>
		public int m_dwCookie;

		public void MouseDown(short Button, short Shift, int x, int y)
		{
			// A null slot is the normal case for the five events this helper was not made for.
			if (m_MouseDownDelegate != null)
			{
				m_MouseDownDelegate(Button, Shift, x, y);
			}
		}

		public void MouseMove(short Button, short Shift, int x, int y)
		{
			if (m_MouseMoveDelegate != null)
			{
				m_MouseMoveDelegate(Button, Shift, x, y);
			}
		}

		public void MouseUp(short Button, short Shift, int x, int y)
		{
			if (m_MouseUpDelegate != null)
			{
				m_MouseUpDelegate(Button, Shift, x, y);
			}
		}

		public void Resize()
		{
			if (m_ResizeDelegate != null)
			{
				m_ResizeDelegate();
			}
		}

		public void Click()
		{
			if (m_ClickDelegate != null)
			{
				m_ClickDelegate();
			}
		}

		public void DblClick()
		{
			if (m_DblClickDelegate != null)
			{
				m_DblClickDelegate();
			}
		}

		/// <summary>
		/// Internal, so helpers are created within this assembly; every slot starts null and the
		/// cookie starts at zero.
		/// </summary>
		internal _DBarcodeXEvents_SinkHelper()
		{
			m_dwCookie = 0;
			m_MouseDownDelegate = null;
			m_MouseMoveDelegate = null;
			m_MouseUpDelegate = null;
			m_ResizeDelegate = null;
			m_ClickDelegate = null;
			m_DblClickDelegate = null;
		}
	}
}
