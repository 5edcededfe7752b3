using System;
using System.Runtime.CompilerServices;

namespace AppWrapper
{
 /// <summary>
 /// Wrapper for the native OpenGL canvas. Call open with a window handle before rendering, and call
 /// close to release it.
 /// </summary>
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
     // The first IntPtr is overwritten at once. Only the native handle is returned, and it may be
     // zero.
     IntPtr retPtr = new IntPtr();
     retPtr = new IntPtr(Module.ogl_getHWND());
     return retPtr;
    }
    
   public unsafe IntPtr getDC()
    {
     Module.PD_setUserError(0);
     IntPtr retPtr = new IntPtr();
     retPtr = new IntPtr(Module.ogl_getDC());
     return retPtr;
    }

   public void renderScene()
    {
     Module.ogl_renderScene();
    }
     
   /// <summary>
   /// Width and height go straight to the native resize call without validation.
   /// </summary>
   public void resize(int w, int h)
    {
     Module.ogl_resize(w, h);
    }
 }
}
