/*
 * Forwards open, close, renderScene and resize to static Module.ogl_ functions, and wraps the
 * native pointers returned by getHWND and getDC in IntPtr. OGLManager keeps no fields.
 */
using System;
using System.Runtime.CompilerServices;

namespace AppWrapper
{
 public class OGLManager
  {
   public unsafe void open(IntPtr ipHwnd)
    {
     Module.ogl_open(ipHwnd.ToPointer());
    }
    
   public void close()
    {
     Module.ogl_close();
    }
    
   public unsafe IntPtr getHWND()
    {
     Module.PD_setUserError(0);
     // Only the native handle is returned, and it may be zero.
     return new IntPtr(Module.ogl_getHWND());
    }
    
   public unsafe IntPtr getDC()
    {
     Module.PD_setUserError(0);
     return new IntPtr(Module.ogl_getDC());
    }

   public void renderScene()
    {
     Module.ogl_renderScene();
    }
     
   public void resize(int w, int h)
    {
     // Width and height pass through as ints, with no range check.
     Module.ogl_resize(w, h);
    }
 }
}
