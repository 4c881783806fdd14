using System;
using System.Reflection;
using System.Windows.Forms;
using AxBARCODEXLib;
using Xunit;

namespace BARCODEXLib.Tests
{
	/// <summary>
	/// The event provider against the connection point of the control that AxBarcodeX hosts. No
	/// test removes the last helper: that remove_ releases the connection point as a COM object.
	/// </summary>
	public class EventProviderTests
	{
		private readonly Control ocx = new AxBarcodeX().Controls[0];

		private readonly _DBarcodeXEvents_EventProvider provider;

		public EventProviderTests()
		{
			provider = new _DBarcodeXEvents_EventProvider(ocx);
		}

		private void DoubleClick()
		{
			typeof(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(ocx, new object[] { EventArgs.Empty });
		}

		[Fact]
		public void AHandlerAddedTwiceRunsTwiceAndRemoveTakesOutOnlyTheFirstMatch()
		{
			int first = 0, second = 0;
			_DBarcodeXEvents_DblClickEventHandler one = () => first++, other = () => second++;
			provider.add_DblClick(one);
			provider.add_DblClick(other);
			provider.add_DblClick(one);
			DoubleClick();
			Assert.Equal(2, first);
			Assert.Equal(1, second);

			provider.remove_DblClick(one);
			DoubleClick();
			Assert.Equal(3, first);
			Assert.Equal(2, second);
		}

		[Fact]
		public void AnUnknownHandlerOrRemoveBeforeAnyAddChangesNothing()
		{
			int clicks = 0, doubleClicks = 0;
			provider.remove_DblClick(() => doubleClicks++);
			provider.add_Click(() => clicks++);
			provider.add_DblClick(() => doubleClicks++);
			provider.remove_DblClick(() => { });
			DoubleClick();
			Assert.Equal(0, clicks);
			Assert.Equal(1, doubleClicks);
		}
	}
}
