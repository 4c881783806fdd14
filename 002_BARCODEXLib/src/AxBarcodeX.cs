using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using BARCODEXLib;
using Microsoft.VisualBasic;

namespace AxBARCODEXLib
{
	/// <summary>
	/// The Windows Forms wrapper of the BarcodeX control. It makes the control by its ProgId, hosts
	/// the control's window as its docked child (so the control draws itself, gets the mouse and
	/// takes this wrapper's font as its ambient font) and forwards the members that the sample uses.
	/// </summary>
	public class AxBarcodeX : Control, ISupportInitialize
	{
		private _DBarcodeX ocx;

		private _DBarcodeXEvents_EventProvider events;

		public AxBarcodeX()
		{
			ocx = (_DBarcodeX)Interaction.CreateObject("BARCODEX.BarcodeXCtrl.1");
			Control window = (Control)ocx;
			window.Dock = DockStyle.Fill;
			Controls.Add(window);
			events = new _DBarcodeXEvents_EventProvider(ocx);
			events.add_DblClick(RaiseOnDblClick);
		}

		/// <summary>
		/// Raised when the control fires DblClick on its connection point.
		/// </summary>
		public event EventHandler DblClick;

		/// <summary>
		/// The state that the designer keeps in the form's resources; none keeps the control's own
		/// defaults.
		/// </summary>
		public AxHost.State OcxState { get; set; }

		public string Caption { get => ocx.Caption; set => ocx.Caption = value; }

		public int BarcodeType { get => ocx.BarcodeType; set => ocx.BarcodeType = value; }

		public bool ShowText { get => ocx.ShowText; set => ocx.ShowText = value; }

		public int Flags { get => ocx.Flags; set => ocx.Flags = value; }

		public int Orientation { get => ocx.Orientation; set => ocx.Orientation = value; }

		public Image Picture => (Image)ocx.Picture;

		public int Copy() => ocx.Copy();

		public int ShowProperties() => ocx.ShowProperties();

		public int CreateBMP(string Filename, int Width, int Height) => ocx.CreateBMP(Filename, Width, Height);

		public int CreateEMF(string Filename) => ocx.CreateEMF(Filename);

		public int CreatePNG(string Filename, int Width, int Height) => ocx.CreatePNG(Filename, Width, Height);

		public void BeginInit()
		{
		}

		public void EndInit()
		{
		}

		private void RaiseOnDblClick()
		{
			DblClick?.Invoke(this, EventArgs.Empty);
		}
	}
}
