// A window whose title shows whether Shift and Ctrl are down and Caps Lock is on, as NetLayer reads them;
// a click draws a red rectangle on the window's device context, and Shift+click an XOR one.
using System;
using System.Drawing;
using System.Windows.Forms;
using PD_NetLayer;

static unsafe class Program
{
	[STAThread]
	static void Main()
	{
		var form = new Form { Text = "NetLayer", Size = new Size(400, 300), BackColor = Color.White };
		var timer = new Timer { Interval = 100 };
		timer.Tick += (s, e) => form.Text = "Shift " + NetLayer.virtualKeyIsDown(0x10) + ", Ctrl " + NetLayer.virtualKeyIsDown(0x11) +
			", Caps Lock " + NetLayer.virtualKeyIsToggled(0x14);
		form.MouseClick += (s, e) =>
		{
			void* hdc = NetLayer.getHdcFromHwnd(form.Handle.ToPointer());
			bool xor = NetLayer.virtualKeyIsDown(0x10);
			NetLayer.gdiSetXOR(hdc, xor);
			NetLayer.drawRectGDI(hdc, e.X, e.Y, e.X + 80, e.Y + 50, xor ? 0 : 255, 0, 0, 2);
		};
		timer.Start();
		Application.Run(form);
	}
}
