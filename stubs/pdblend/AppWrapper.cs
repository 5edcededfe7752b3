// The engine's stand-in for the AppWrapper assembly's own natives (009): the C runtime's free for
// the buffers of Module.ox/ov, and the OpenGL canvas, which is a renderer: it keeps its window
// handle and size and draws nothing.
using System;
using System.Runtime.InteropServices;

namespace pdblend
{
	public static class AppWrapper
	{
		static IntPtr hwnd;
		static int width, height;

		public static void free(IntPtr p) => Marshal.FreeHGlobal(p);

		public static void ogl_open(IntPtr window) => hwnd = window;
		public static void ogl_close() => hwnd = IntPtr.Zero;
		public static IntPtr ogl_getHWND() => hwnd;
		// No GL device context without a renderer.
		public static IntPtr ogl_getDC() => IntPtr.Zero;
		public static void ogl_renderScene() { }
		public static void ogl_resize(int w, int h) { width = w; height = h; }
	}
}
