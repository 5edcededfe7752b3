// Stand-in for the PD_NetLayer assembly's native library "mingw/pd.NetLayer" (015), which is not in the
// repo: the binder points NetLayer's five natives here. Key state is what Mono's WinForms knows of the
// keyboard and mouse (Control.ModifierKeys, Control.MouseButtons, Control.IsKeyLocked); Mono's
// IsKeyLocked always answers false on X11, so Caps Lock is also read from the X server's lock modifier.
// A device context is a System.Drawing one (on Mono, Graphics.GetHdc hands out the graphics itself and
// Graphics.FromHdc draws on it); System.Drawing has no XOR raster operation, so in XOR mode a rectangle on
// a window's device context from PD_mfcGetHdcFromHwnd is drawn reversibly with ControlPaint on the screen.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace pdblend
{
	public static unsafe class PD_NetLayer
	{
		const int VK_LBUTTON = 0x01, VK_RBUTTON = 0x02, VK_MBUTTON = 0x04, VK_SHIFT = 0x10, VK_CONTROL = 0x11, VK_MENU = 0x12,
			VK_CAPITAL = 0x14, VK_NUMLOCK = 0x90, VK_SCROLL = 0x91;
		static readonly Dictionary<IntPtr, IntPtr> windowDCs = new Dictionary<IntPtr, IntPtr>();
		static readonly Dictionary<IntPtr, IntPtr> dcWindows = new Dictionary<IntPtr, IntPtr>();
		static readonly HashSet<IntPtr> xorDCs = new HashSet<IntPtr>();
		static IntPtr display;

		public static bool PD_winVirtKeyIsDown(int key)
		{
			switch (key)
			{
				case VK_SHIFT: case 0xA0: case 0xA1: return (Control.ModifierKeys & Keys.Shift) != 0;
				case VK_CONTROL: case 0xA2: case 0xA3: return (Control.ModifierKeys & Keys.Control) != 0;
				case VK_MENU: case 0xA4: case 0xA5: return (Control.ModifierKeys & Keys.Alt) != 0;
				case VK_LBUTTON: return (Control.MouseButtons & MouseButtons.Left) != 0;
				case VK_RBUTTON: return (Control.MouseButtons & MouseButtons.Right) != 0;
				case VK_MBUTTON: return (Control.MouseButtons & MouseButtons.Middle) != 0;
			}
			return false;
		}

		public static bool PD_winVirtKeyIsToggled(int key)
		{
			switch (key)
			{
				case VK_CAPITAL: return Control.IsKeyLocked(Keys.CapsLock) || (XModifiers() & 2) != 0; // X's LockMask
				case VK_NUMLOCK: return Control.IsKeyLocked(Keys.NumLock);
				case VK_SCROLL: return Control.IsKeyLocked(Keys.Scroll);
			}
			return false;
		}

		// The rectangle from (x1, y1) to (x2, y2), outlined and not filled, as GDI's Rectangle with a hollow brush.
		public static void PD_mfcDrawRectGDI(void* hDCPtr, int x1, int y1, int x2, int y2, int r, int g, int b, int lineWidth)
		{
			IntPtr hdc = (IntPtr)hDCPtr, hwnd;
			var rect = Rectangle.FromLTRB(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2) - 1, Math.Max(y1, y2) - 1);
			if (xorDCs.Contains(hdc) && dcWindows.TryGetValue(hdc, out hwnd))
			{
				Control window = Control.FromHandle(hwnd);
				ControlPaint.DrawReversibleFrame(window.RectangleToScreen(rect), Color.FromArgb(r, g, b), FrameStyle.Thick);
				return;
			}
			using (Graphics graphics = Graphics.FromHdc(hdc))
			using (var pen = new Pen(Color.FromArgb(r, g, b), Math.Max(lineWidth, 1)))
			{
				graphics.DrawRectangle(pen, rect);
				graphics.Flush();
			}
		}

		public static void PD_mfcSetXOR(void* hDCPtr, bool xor)
		{
			if (xor) xorDCs.Add((IntPtr)hDCPtr);
			else xorDCs.Remove((IntPtr)hDCPtr);
		}

		// One device context a window, kept until the window's handle goes.
		public static void* PD_mfcGetHdcFromHwnd(void* hwndPtr)
		{
			IntPtr hwnd = (IntPtr)hwndPtr, dc;
			Control window = Control.FromHandle(hwnd);
			if (!windowDCs.TryGetValue(hwnd, out dc) && window != null)
			{
				Graphics graphics = Graphics.FromHwnd(hwnd);
				windowDCs[hwnd] = dc = graphics.GetHdc();
				dcWindows[dc] = hwnd;
				window.HandleDestroyed += (s, e) =>
				{
					windowDCs.Remove(hwnd);
					dcWindows.Remove(dc);
					xorDCs.Remove(dc);
					graphics.ReleaseHdc(dc);
					graphics.Dispose();
				};
			}
			return dc.ToPointer();
		}

		// The X server's modifier and button mask (0 where there is no X display).
		static uint XModifiers()
		{
			if (Environment.OSVersion.Platform != PlatformID.Unix) return 0;
			if (display == IntPtr.Zero) display = XOpenDisplay(IntPtr.Zero);
			if (display == IntPtr.Zero) return 0;
			IntPtr root, child;
			int rootX, rootY, x, y;
			uint mask;
			XQueryPointer(display, XDefaultRootWindow(display), out root, out child, out rootX, out rootY, out x, out y, out mask);
			return mask;
		}

		[DllImport("libX11")]
		static extern IntPtr XOpenDisplay(IntPtr name);
		[DllImport("libX11")]
		static extern IntPtr XDefaultRootWindow(IntPtr display);
		[DllImport("libX11")]
		static extern bool XQueryPointer(IntPtr display, IntPtr window, out IntPtr root, out IntPtr child, out int rootX, out int rootY, out int x, out int y, out uint mask);
	}
}
