// Stand-in for Windows' gdi32.dll, which Mono has not: obvafen takes a form's screenshot with its BitBlt, and
// the binder points obvafen's gdi32 imports here (class named after the assembly). On Mono a device context
// from Graphics.GetHdc is libgdiplus' graphics object, whose cairo context follows its first (enum) field; the
// block is copied with cairo from the source's surface (a window's or a bitmap's) onto the destination's.
using System;
using System.Runtime.InteropServices;

namespace pdblend
{
	public static partial class obvafen
	{
		const string Cairo = "libcairo.so.2";
		[DllImport(Cairo)] static extern IntPtr cairo_get_target(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_save(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_restore(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_identity_matrix(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_reset_clip(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_set_operator(IntPtr cr, int op);
		[DllImport(Cairo)] static extern void cairo_set_source_surface(IntPtr cr, IntPtr surface, double x, double y);
		[DllImport(Cairo)] static extern void cairo_rectangle(IntPtr cr, double x, double y, double width, double height);
		[DllImport(Cairo)] static extern void cairo_fill(IntPtr cr);
		[DllImport(Cairo)] static extern void cairo_surface_flush(IntPtr surface);

		/// <summary>Copies the block (the raster operation is a plain copy, the only one called); nonzero.</summary>
		public static long BitBlt(IntPtr hdcDest, int nXDest, int nYDest, int nWidth, int nHeight, IntPtr hdcSrc, int nXSrc, int nYSrc, int dwRop)
		{
			IntPtr dest = Marshal.ReadIntPtr(hdcDest, IntPtr.Size), src = Marshal.ReadIntPtr(hdcSrc, IntPtr.Size);
			cairo_save(dest);
			cairo_identity_matrix(dest);
			cairo_reset_clip(dest);
			cairo_set_operator(dest, 1); // CAIRO_OPERATOR_SOURCE
			cairo_set_source_surface(dest, cairo_get_target(src), nXDest - nXSrc, nYDest - nYSrc);
			cairo_rectangle(dest, nXDest, nYDest, nWidth, nHeight);
			cairo_fill(dest);
			cairo_restore(dest);
			cairo_surface_flush(cairo_get_target(dest));
			return 1;
		}
	}
}
