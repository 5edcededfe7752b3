/*
 * Xdotool sends clicks and keys to the display, Within polls while pumping messages, Window shows
 * a control at the screen's origin and ScreenPixel reads back the screen; the key and drawing
 * tests are built on these, the splitString tests need none.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using PD_NetLayer;
using NUnit.Framework;

// NetLayer.splitString as obvafen's property readers call it: lines first, then the fields of each line;
// key state and drawing on a real window under Xvfb, with keys pressed by xdotool.
[TestFixture, Apartment(ApartmentState.STA)]
public unsafe class NetLayerTests
{
	internal static void Xdotool(string args)
	{
		using (Process p = Process.Start(new ProcessStartInfo("xdotool", args) { UseShellExecute = false }))
			p.WaitForExit();
	}

	// Pumps the form's messages until the condition holds, for at most three seconds.
	internal static bool Within(Func<bool> condition)
	{
		// Up to 60 rounds of 50 ms; the condition is tested once more at the end, so a late
		// success still counts.
		for (int i = 0; i < 60 && !condition(); i++)
		{
			Application.DoEvents();
			Thread.Sleep(50);
		}
		return condition();
	}

	static Form Window(Control child)
	{
		// Placed at the screen origin so xdotool's screen coordinates, such as 150 100, land
		// inside the 300 by 200 window.
		var form = new Form { StartPosition = FormStartPosition.Manual, Location = new Point(0, 0), Size = new Size(300, 200) };
		form.Controls.Add(child);
		form.Show();
		// A condition that never holds makes Within pump the full three seconds, so the window is
		// shown and painted first.
		Within(() => false);
		return form;
	}

	static Color ScreenPixel(Control c, int x, int y)
	{
		using (var shot = new Bitmap(1, 1))
		{
			using (Graphics g = Graphics.FromImage(shot))
				g.CopyFromScreen(c.PointToScreen(new Point(x, y)), Point.Empty, shot.Size);
			return shot.GetPixel(0, 0);
		}
	}

	[Test]
	public void KeysHeldOnTheWindowAreDownAndCapsLockToggles()
	{
		using (Form form = Window(new TextBox()))
		{
			Xdotool("mousemove 150 100 click 1 keydown shift keydown ctrl");
			// 0x10 and 0x11 are the Windows virtual-key codes of Shift and Ctrl.
			Assert.IsTrue(Within(() => NetLayer.virtualKeyIsDown(0x10) && NetLayer.virtualKeyIsDown(0x11)));
			Xdotool("keyup ctrl keyup shift");
			Assert.IsTrue(Within(() => !NetLayer.virtualKeyIsDown(0x10) && !NetLayer.virtualKeyIsDown(0x11)));
			// Read first so the test holds whichever way Caps Lock starts; two presses put it
			// back.
			bool caps = NetLayer.virtualKeyIsToggled(0x14);
			Xdotool("key Caps_Lock");
			Assert.IsTrue(Within(() => NetLayer.virtualKeyIsToggled(0x14) != caps));
			Xdotool("key Caps_Lock");
			Assert.IsTrue(Within(() => NetLayer.virtualKeyIsToggled(0x14) == caps));
		}
	}

	[Test]
	public void RectangleShowsOnTheControlsDeviceContextAndXorTwiceLeavesNone()
	{
		var panel = new Panel { Dock = DockStyle.Fill, BackColor = Color.White };
		using (Window(panel))
		{
			void* hdc = NetLayer.getHdcFromHwnd(panel.Handle.ToPointer());
			NetLayer.drawRectGDI(hdc, 10, 10, 100, 60, 255, 0, 0, 3);
			Assert.AreEqual(Color.Red.ToArgb(), ScreenPixel(panel, 11, 30).ToArgb());
			// The inside stays white, so only the outline is drawn.
			Assert.AreEqual(Color.White.ToArgb(), ScreenPixel(panel, 50, 30).ToArgb());
			NetLayer.gdiSetXOR(hdc, true);
			NetLayer.drawRectGDI(hdc, 120, 10, 200, 60, 0, 0, 0, 1);
			Assert.AreNotEqual(Color.White.ToArgb(), ScreenPixel(panel, 120, 30).ToArgb());
			NetLayer.drawRectGDI(hdc, 120, 10, 200, 60, 0, 0, 0, 1);
			Assert.AreEqual(Color.White.ToArgb(), ScreenPixel(panel, 120, 30).ToArgb());
		}
	}

	[Test]
	public void SplitStringGivesLinesThenFields()
	{
		string[] lines;
		// A CR LF pair, a lone LF and a lone CR each end a line, and the empty line between is
		// dropped, giving 3.
		Assert.AreEqual(3, NetLayer.splitString("a b\r\n\r\nc\nd\r", out lines));
		Assert.AreEqual(new[] { "a b", "c", "d" }, lines);
		string[] fields;
		Assert.AreEqual(2, NetLayer.splitString("10, 20", ", ", out fields));
		Assert.AreEqual(new[] { "10", "20" }, fields);
	}

	[Test]
	public void QuotedFieldsStayWholeAndEmptyQuotesCount()
	{
		string[] fields;
		Assert.AreEqual(3, NetLayer.splitString("\"File, Open\", \"\", 100", " ,", out fields, "\"", "\"", false, true));
		Assert.AreEqual(new[] { "File, Open", "", "100" }, fields);
	}

	[Test]
	public void WithoutSkipEmptyTheTrailingEmptyPartIsKept()
	{
		string[] index;
		Assert.AreEqual(4, NetLayer.splitString("0 1 2 ", " ,", out index, null, null, false, false));
		Assert.AreEqual(new[] { "0", "1", "2", "" }, index);
	}
}
