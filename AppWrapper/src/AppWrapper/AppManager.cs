/*
 * Lets managed callers drive a native application layer, with each AppManager method forwarding to
 * a static Module.VP_ function. A string argument goes through Module.ox to get a char pointer,
 * which is handed to Module.free once the native call returns; a null string, or a null pointer
 * from Module.ox, makes the method return early without the native call. Bool arguments become
 * bytes 1 or 0, IntPtr handles become raw pointers, and int indexes are cast to uint. Nonzero
 * native ints come back as true, and returned char pointers are copied into managed strings. Many
 * methods first call Module.PD_setUserError(0), but several, such as newProgram, saveProgram and
 * drawProgram, skip it.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace AppWrapper
{
/// <summary>
/// AppManager has no instance fields, so every instance calls the same static Module functions and
/// no instance holds state of its own.
/// </summary>
public class AppManager
 {
  /// <summary>
  /// These are public static int fields rather than constants, so they can be reassigned at run
  /// time. They run 0 to 11 in order: KEY_DOWN and KEY_UP, then DOWN, UP and DCLK for each of
  /// LMOUSE, MMOUSE and RMOUSE, and TMOUSE last.
  /// </summary>
  public static int UI_KEY_DOWN  =  0;
  public static int UI_KEY_UP = 1;
  public static int UI_LMOUSE_DOWN = 2;
  public static int UI_LMOUSE_UP = 3;
  public static int UI_LMOUSE_DCLK = 4;
  public static int UI_MMOUSE_DOWN = 5;
  public static int UI_MMOUSE_UP = 6;
  public static int UI_MMOUSE_DCLK = 7;
  public static int UI_RMOUSE_DOWN = 8;
  public static int UI_RMOUSE_UP = 9;
  public static int UI_RMOUSE_DCLK = 10;
  public static int UI_TMOUSE = 11;
  
  /// <summary>
  /// The handle is passed as a raw void pointer from ToPointer, so IntPtr.Zero arrives on the
  /// native side as a null pointer.
  /// </summary>
  public unsafe void initializeAppLayer(IntPtr ipMainForm)
   {
    Module.VP_initializeAppLayer(ipMainForm.ToPointer());
   }
   
  public void closeAppLayer()
   {
    Module.VP_closeAppLayer();
   }
   
  /// <summary>
  /// setTextBoxIP, setStatusBarIP, setAppCallbackObjectIP and setCompViewerIP all share one shape:
  /// they convert a single IntPtr with ToPointer and forward it without resetting the user error.
  /// </summary>
  public unsafe void setTextBoxIP(IntPtr ipTextBox)
   {
     Module.VP_setTextBoxIP(ipTextBox.ToPointer());
   }
   
  public unsafe void setStatusBarIP(IntPtr ipStatusBar)
   {
    Module.VP_setStatusBarIP(ipStatusBar.ToPointer());
   }

  public unsafe void setAppCallbackObjectIP(IntPtr ipCallbackObject)
    {
     Module.VP_setAppCallbackObjectIP(ipCallbackObject.ToPointer());
    }

  public unsafe void setCompViewerIP(IntPtr ipCompViewer)
    {
     Module.VP_setCompViewerIP(ipCompViewer.ToPointer());
    }
     
  public void newProgram()
    {
     Module.VP_newProgram();
    }
     
  /// <summary>
  /// The user error is set to 0 before the null checks, so it is reset even when a null path
  /// returns without opening anything.
  /// </summary>
  public unsafe void openProgram(string path)
    {
     Module.PD_setUserError(0);
     if (path == null) return;
     char *nativePath = Module.ox(path);
     if (nativePath == null) return;
     // The native pointer must stay valid until VP_openProgram returns, which is why Module.free
     // comes only after the call.
     Module.VP_openProgram(nativePath);
     Module.free(nativePath);
    }
			
  /// <summary>
  /// Unlike the string overload, this overload calls the parameterless native VP_openProgram and
  /// does not reset the user error.
  /// </summary>
  public void openProgram()
    {
     Module.VP_openProgram();
    }
			
  public void closeProgram(
   [MarshalAs(UnmanagedType.U1)] bool queryForSave)
    {
     // The native side takes a byte here, so false is sent as 0 and true as 1.
     byte nativeQueryForSave;
     if (queryForSave == false)
      nativeQueryForSave = 0;
     else
      nativeQueryForSave = 1;
     Module.VP_closeProgram(nativeQueryForSave);
    }
    
  public void saveProgram()
    {
     Module.VP_saveProgram();
    }

  public void saveAsProgram()
    {
     Module.VP_saveAsProgram();
    }

  public void drawProgram()
    {
     Module.VP_drawProgram();
    }
		
  [return: MarshalAs(UnmanagedType.U1)]
  public bool startCompSelectedAlone()
    {
     Module.PD_setUserError(0);
     int returnVal;
     // Any nonzero native result collapses to 1 and then to true; for example, a native 2 gives
     // returnVal 1 and true, while 0 gives false. The other bool-returning methods below follow
     // the same pattern.
     if (Module.VP_startCompSelectedAlone() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }
  
  public int numSelectedComps(
   [MarshalAs(UnmanagedType.U1)] bool excludeStartComp)
    {
     Module.PD_setUserError(0);
     byte cExcludeStartComp;
     if (excludeStartComp == false)
      cExcludeStartComp = 0;
     else
      cExcludeStartComp = 1;
     // excludeStartComp is sent as byte 1 or 0, and the native count is cast to int before it is
     // returned.
     return (int)Module.VP_numSelectedComps(cExcludeStartComp);
    }

  public unsafe void loadSCP()
    {
     // The fixed arguments 1 and a null pointer are passed on every call.
     Module.VP_loadSCP(1, null);
    }
     
  public unsafe int addSCPImageToDepository(IntPtr ipImage)
    {
     Module.PD_setUserError(0);
     // The native int result is returned unchanged, after the user error has been reset.
     return Module.VP_addSCPImageToDepository(ipImage.ToPointer());
    }
     
  public void runSCPIP()
    {
     Module.VP_runSCPIP();
    }
		
  public void createNewProgram()
    {
     Module.VP_createNewProgram();
    }
		
  [return: MarshalAs(UnmanagedType.U1)]
  public bool programIsRunning()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_programIsRunning() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public unsafe bool programIsAtBreakpoint()
    {
     Module.PD_setUserError(0);
     int returnVal;
     // A null pointer is the only native argument, so only the returned int is used.
     if (Module.VP_programIsAtBreakpoint(null) == 0)
      returnVal = 0;
     else
      returnVal = 1;     
     return (returnVal != 0);
    }
  
  [return: MarshalAs(UnmanagedType.U1)]
  public bool runProgram()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_runProgram() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }
    
  [return: MarshalAs(UnmanagedType.U1)]
  public bool stepRunProgram()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_stepRunProgram() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  public void editBreakpoint()
   {
    // Each breakpoint method from here to setBPListViewerIP resets the user error before it
    // forwards its call.
    Module.PD_setUserError(0);
    Module.VP_editBreakpoint();
   }
   
  public void disableAllBreakpoints()
   {
    Module.PD_setUserError(0);
    Module.VP_disableAllBreakpoints();
   }
   
  public void deleteAllBreakpoints()
   {
    Module.PD_setUserError(0);
    Module.VP_deleteAllBreakpoints();
   }
   
  public unsafe void setBPListViewerIP(IntPtr ipBPListViewer)
   {
    Module.PD_setUserError(0);
    Module.VP_setBPListViewerIP(ipBPListViewer.ToPointer());
   }

  public void buildEXE()
    {
     Module.VP_buildEXE();
    }
    
  public int getCurrentCompPreWait()
   {
    Module.PD_setUserError(0);
    return Module.VP_getCurrentCompPreWait();
   }

  public int getCurrentCompPostWait()
   {
    Module.PD_setUserError(0);
    return Module.VP_getCurrentCompPostWait();
   }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool continueProgram()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_continueProgram() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }
    
  [return: MarshalAs(UnmanagedType.U1)]
  public bool continueStepRunProgram()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_continueStepRunProgram() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool terminateProgram()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_terminateProgram() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  public void hardTerminateProgram()
    {
     Module.VP_hardTerminateProgram();
    }
  
  /// <summary>
  /// The event code, key and x, y coordinates pass through as plain ints; the UI_ fields hold int
  /// values 0 to 11 of the same type. Each modifier bool becomes byte 1 or 0, and unlike most
  /// methods here no user-error reset happens.
  /// </summary>
  public unsafe void handleCallback(IntPtr ipHwnd,
   int @event, int key,
   [MarshalAs(UnmanagedType.U1)] bool shift,
   [MarshalAs(UnmanagedType.U1)] bool ctrl,
   [MarshalAs(UnmanagedType.U1)] bool alt,
   int x, int y)
    {
     void *nativeHwnd = ipHwnd.ToPointer();
     byte nativeShift;
     if (shift == false)
      nativeShift = 0;
     else
      nativeShift = 1;
     byte nativeCtrl;
     if (ctrl == false)
      nativeCtrl = 0;
     else
      nativeCtrl = 1;
     byte nativeAlt;
     if (alt == false)
      nativeAlt = 0;
     else
      nativeAlt = 1;
     Module.VP_handleCallback(nativeHwnd, @event, key,
      nativeShift, nativeCtrl, nativeAlt, x, y);
    }
     
  /// <summary>
  /// Each toggle method returns the native result as a bool, so any nonzero value reads as true.
  /// </summary>
  [return: MarshalAs(UnmanagedType.U1)]
  public bool toggleDragRefresh()
   {
    Module.PD_setUserError(0);
    int returnVal;
    if (Module.VP_toggleDragRefresh() == 0)
     returnVal = 0;
    else
     returnVal = 1;
    return (returnVal != 0);
   }
   
  [return: MarshalAs(UnmanagedType.U1)]
  public bool toggleDrawSelectedLinksOnly()
   {
    Module.PD_setUserError(0);
    int returnVal;
    if (Module.VP_toggleDrawSelectedLinksOnly() == 0)
     returnVal = 0;
    else
     returnVal = 1;
    return (returnVal != 0);
   }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool toggleSmartLink()
   {
    Module.PD_setUserError(0);
    int returnVal;
    if (Module.VP_toggleSmartLink() == 0)
     returnVal = 0;
    else
     returnVal = 1;
    return (returnVal != 0);
   }

  public void recomputeLinks()
   {
    Module.PD_setUserError(0);
    Module.VP_recomputeLinks();
   }
    
  public void nestComponents()
   {
    Module.VP_nestComponents();
   }
   
  public void unNestComponents()
   {
    Module.VP_unNestComponents();
   }
   
  /// <summary>
  /// The dictionary getters are indexed in nested steps: catIndex is bounded by getNumDictCat,
  /// compIndex by getNumDictCatComps(catIndex), and serviceIndex by
  /// getNumDictCompServices(catIndex, compIndex).
  /// </summary>
  public int getNumDictCat()
    {
     Module.PD_setUserError(0);
     return Module.VP_getNumDictCat();
    }
    
  public unsafe string getDictCatName(int catIndex)
    {
     Module.PD_setUserError(0);
     // catIndex is cast to uint, so in the default unchecked context -1 reaches the native side as
     // 4294967295. new string(char*) copies characters up to the first null char and yields an
     // empty string, not null, for a null pointer.
     return new string(Module.VP_getDictCatName((uint)catIndex));
    }

  public unsafe int getDictionaryCatIndex(string catName)
    {
     Module.PD_setUserError(0);
     // -1 is returned both for a null name and when Module.ox yields null, so callers cannot tell
     // those cases apart from a native -1.
     if (catName == null) return -1;
     char *nativeCatName = Module.ox(catName);
     if (nativeCatName == null) return -1;
     int returnVal = Module.VP_getDictionaryCatIndex(nativeCatName);
     Module.free(nativeCatName);
     return returnVal;
    }

  public int getNumDictCatComps(int catIndex)
    {
     Module.PD_setUserError(0);
     // The same int-to-uint cast applies to every index in the dictionary methods that follow.
     return Module.VP_getNumDictCatComps((uint)catIndex);
    }
  
  public unsafe string getDictCatCompDesc(int catIndex, int compIndex)
    {
     Module.PD_setUserError(0);
     return new string(Module.VP_getDictCatCompDesc(
      (uint)catIndex, (uint)compIndex));
    }

  public int getNumDictCompServices(int catIndex, int compIndex)
    {
     Module.PD_setUserError(0);
     return Module.VP_getNumDictCompServices(
      (uint)catIndex, (uint)compIndex);
    }

  public unsafe string getDictCompServiceName(
   int catIndex, int compIndex, int serviceIndex)
    {
     Module.PD_setUserError(0);
     // All three indexes are cast to uint before the call, and the returned pointer is copied into
     // a new managed string.
     return new string(Module.VP_getDictCompServiceName(
      (uint)catIndex, (uint)compIndex, (uint)serviceIndex));
    }

  public unsafe string getDictCompServiceDesc(
   int catIndex, int compIndex, int serviceIndex)
    {
     Module.PD_setUserError(0);
     return new string(Module.VP_getDictCompServiceDesc(
      (uint)catIndex, (uint)compIndex, (uint)serviceIndex));
    }

  public unsafe string getDictCompHelpText(int catIndex, int compIndex)
    {
     Module.PD_setUserError(0);
     return new string(Module.VP_getDictCompHelpText(
      (uint)catIndex, (uint)compIndex));
    }

  public unsafe string getDictCompSCPGuid(int catIndex, int compIndex)
    {
     Module.PD_setUserError(0);
     return new string(Module.VP_getDictCompSCPGuid(
      (uint)catIndex, (uint)compIndex));
    }
     
  public void addComponent(int catIndex, int compIndex, int x, int y)
    {
     // Only the two indexes are cast to uint; x and y pass as signed ints, so negative coordinates
     // keep their sign.
     Module.VP_addComponent((uint)catIndex, (uint)compIndex, x, y);
    }
     
  public int getMaxNestingLevel()
    {
     Module.PD_setUserError(0);
     return Module.VP_getMaxNestingLevel();
    }
     
  public void setNestingLevel(int level)
    {
     // The level is cast to uint, so a negative level such as -2 arrives as 4294967294.
     Module.VP_setNestingLevel((uint)level);
    }

  public void incrementNestLevel()
    {
     Module.VP_incrementNestLevel();
    }
  
  public void decrementNestLevel()
    {
     Module.VP_decrementNestLevel();
    }
   
  public void activateZoom([MarshalAs(UnmanagedType.U1)] bool on)
   {
    byte cOn;
    if (on == false)
     cOn = 0;
    else
     cOn = 1;
    // The flag is sent as byte 1 or 0, and activatePan below does the same.
    Module.VP_activateZoom(cOn);
   }

  public void activatePan([MarshalAs(UnmanagedType.U1)] bool on)
   {
    byte cOn;
    if (on == false)
     cOn = 0;
    else
     cOn = 1;
    Module.VP_activatePan(cOn);
   }
  
  [return: MarshalAs(UnmanagedType.U1)]
  public bool keyIsDown(int key)
   {
    Module.PD_setUserError(0);
    int returnVal;
    if (Module.VP_keyIsDown(key) == 0)
     returnVal = 0;
    else
     returnVal = 1;
    return (returnVal != 0);
   }
   
  public unsafe void writeToConsole(string str)
    {
     Module.PD_setUserError(0);
     // A null string returns after the user-error reset but before any native call;
     // appendToConsole behaves the same way.
     if (str == null) return;
     char *nativeStr = Module.ox(str);
     if (nativeStr == null) return;
     Module.VP_writeToConsole(nativeStr);
     Module.free(nativeStr);
    }
    
  public unsafe void appendToConsole(string str)
    {
     Module.PD_setUserError(0);
     if (str == null) return;
     char *nativeStr = Module.ox(str);
     if (nativeStr == null) return;
     Module.VP_appendToConsole(nativeStr);
     Module.free(nativeStr);
    }
    
  public unsafe string getAboutMessage()
    {
     Module.PD_setUserError(0);
     // A null native pointer gives an empty string here, because of how new string(char*) handles
     // null.
     return new string(Module.VP_getAboutMessage());
    }

  public unsafe void selectComponent(string compName,
   [MarshalAs(UnmanagedType.U1)] bool frame)
    {
     Module.PD_setUserError(0);
     if (compName == null) return;
     char *nativeCompName = Module.ox(compName);
     if (nativeCompName == null) return;
     // This uses a conditional expression instead of if/else, but the byte is still 1 for true and
     // 0 for false.
     byte nativeFrame = (byte)((frame) ? 1 : 0);
     // The name pointer is used only for this call and is passed to Module.free right after it
     // returns.
     Module.VP_selectComponent(nativeCompName, nativeFrame);
     Module.free(nativeCompName);
    }

  /// <summary>
  /// Without a component name, this overload calls the one-argument native VP_selectComponent and
  /// skips the user-error reset.
  /// </summary>
  public unsafe void selectComponent(
   [MarshalAs(UnmanagedType.U1)] bool frame)
    {
     byte nativeFrame = (byte)((frame) ? 1 : 0);
     Module.VP_selectComponent(nativeFrame);
    }
    
  public void frameAllComponents()
    {
     Module.VP_frameAllComponents();
    }
    
  public void frameSelectedComponents()
    {
     Module.VP_frameSelectedComponents();
    }
    
  public void initializeHelp()
    {
     Module.VP_initializeHelp();
    }
     
  public void terminateHelp()
    {
     Module.VP_terminateHelp();
    }
    
  /// <summary>
  /// showHelp, showHelpIndex, setApplicationStartupPath, setStartDir and setCommandLineArgs all
  /// follow the same convert, call, free sequence.
  /// </summary>
  public unsafe void showHelp(string str)
    {
     Module.PD_setUserError(0);
     if (str == null) return;
     char *nativeString = Module.ox(str);
     if (nativeString == null) return;
     Module.VP_showHelp(nativeString);
     Module.free(nativeString);
    }

  public unsafe void showHelpIndex(string str)
    {
     Module.PD_setUserError(0);
     if (str == null) return;
     char *nativeString = Module.ox(str);
     if (nativeString == null) return;
     Module.VP_showHelpIndex(nativeString);
     Module.free(nativeString);
    }

  public unsafe void setApplicationStartupPath(string path)
    {
     Module.PD_setUserError(0);
     if (path == null) return;
     char *nativePath = Module.ox(path);
     if (nativePath == null) return;
     Module.VP_setApplicationStartupPath(nativePath);
     Module.free(nativePath);
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool programIsModified()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_programIsModified() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  public void editProgramComment()
    {
     Module.VP_editProgramComment();
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool doShowProgCommentOnLoad()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_doShowProgCommentOnLoad() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public bool toggleShowProgCommentOnLoad()
    {
     Module.PD_setUserError(0);
     int returnVal;
     if (Module.VP_toggleShowProgCommentOnLoad() == 0)
      returnVal = 0;
     else
      returnVal = 1;
     return (returnVal != 0);
    }

  public unsafe string getStartDir()
    {
     Module.PD_setUserError(0);
     char *returnValNative = Module.VP_getStartDir();
     // Unlike the dictionary getters, a null native pointer here becomes a null string rather than
     // an empty one.
     if (returnValNative == null) return null;
     return new string(returnValNative);
    }
    
  public unsafe void setStartDir(string path)
    {
     Module.PD_setUserError(0);
     if (path == null) return;
     char *nativePath = Module.ox(path);
     if (nativePath == null) return;
     Module.VP_setStartDir(nativePath);
     Module.free(nativePath);
    }

  public unsafe string getCommandLineArgs()
    {
     Module.PD_setUserError(0);
     char *returnValNative = Module.VP_getCommandLineArgs();
     if (returnValNative == null) return null;
     return new string(returnValNative);
    }

  public unsafe void setCommandLineArgs(string commandLine)
    {
     Module.PD_setUserError(0);
     if (commandLine == null) return;
     char *nativeCommandLine = Module.ox(commandLine);
     if (nativeCommandLine == null) return;
     Module.VP_setCommandLineArgs(nativeCommandLine);
     Module.free(nativeCommandLine);
    }

  public unsafe void searchDataPortText(IntPtr searchDialogIntPtr,
   string searchStr, [MarshalAs(UnmanagedType.U1)] bool inDataPorts,
   [MarshalAs(UnmanagedType.U1)] bool caseSensitive)
    {
     Module.PD_setUserError(0);
     // The search string is converted first; if it is null, or Module.ox yields null, the dialog
     // pointer and flags are never computed and no search runs.
     if (searchStr == null) return;
     char *nativeSearchStr = Module.ox(searchStr);
     if (nativeSearchStr == null) return;
     void *nativeSearchDialogIntPtr = searchDialogIntPtr.ToPointer();
     byte nativeInDataPorts;
     if (inDataPorts == false)
      nativeInDataPorts = 0;
     else
      nativeInDataPorts = 1;
     byte nativeCaseSensitive;
     if (caseSensitive == false)
      nativeCaseSensitive = 0;
     else
      nativeCaseSensitive = 1;
     Module.VP_searchDataPortText(nativeSearchDialogIntPtr,
      nativeSearchStr, nativeInDataPorts, nativeCaseSensitive);
     // Only the converted search string is passed to Module.free; the dialog pointer is just the
     // raw value of the IntPtr.
     Module.free(nativeSearchStr);
    }

  [return: MarshalAs(UnmanagedType.U1)]
  public unsafe bool replaceDataPortText(string compName, int portIndex,
   string replaceStr, string searchStr,
   [MarshalAs(UnmanagedType.U1)] bool caseSensitive)
    {
     Module.PD_setUserError(0);
     bool returnVal = false;
     // This returns false without any native call when compName, searchStr or replaceStr is null,
     // or when portIndex is negative.
     if (compName == null || portIndex < 0 ||
      searchStr == null || replaceStr == null) return returnVal;
     // The strings are converted in the order compName, searchStr, replaceStr. When one conversion
     // yields null, the pointers already obtained are passed to Module.free before returning
     // false.
     char *nativeCompName = Module.ox(compName);
     if (nativeCompName == null) return returnVal;
     char *nativeSearchStr = Module.ox(searchStr);
     if (nativeSearchStr == null)
      {
       Module.free(nativeCompName);
       return returnVal;
      }
     char *nativeReplaceStr = Module.ox(replaceStr);
     if (nativeReplaceStr == null)
      {
       Module.free(nativeCompName);
       Module.free(nativeSearchStr);
       return returnVal;
      }
     byte nativeCaseSensitive;
     if (caseSensitive == false)
      nativeCaseSensitive = 0;
     else
      nativeCaseSensitive = 1;     
     // The replacement is passed before the search text, matching this method's own parameter
     // order; a nonzero native result becomes true.
     if (Module.VP_replaceDataPortText(nativeCompName,
      portIndex, nativeReplaceStr, nativeSearchStr, nativeCaseSensitive) == 0)
      returnVal = false;
     else
      returnVal = true;
     // All three pointers are released only after the native call, since it reads them.
     Module.free(nativeCompName);
     Module.free(nativeSearchStr);
     Module.free(nativeReplaceStr);
     return returnVal;
    }

  public unsafe void replaceAllDataPort(
   string replaceStr, string searchStr,
   [MarshalAs(UnmanagedType.U1)] bool caseSensitive)
    {
     // The conversion and cleanup match replaceDataPortText, minus the component name and port
     // index; the native call's result is not returned.
     Module.PD_setUserError(0);
     if (searchStr == null || replaceStr == null) return;
     char *nativeSearchStr = Module.ox(searchStr);
     if (nativeSearchStr == null) return;
     char *nativeReplaceStr = Module.ox(replaceStr);
     if (nativeReplaceStr == null)
      {
       Module.free(nativeSearchStr);
       return;
      }
     byte nativeCaseSensitive;
     if (caseSensitive == false)
      nativeCaseSensitive = 0;
     else
      nativeCaseSensitive = 1;     
     Module.VP_replaceDataPortAllText(nativeReplaceStr, nativeSearchStr,
      nativeCaseSensitive);
     Module.free(nativeSearchStr);
     Module.free(nativeReplaceStr);
    }

  public unsafe void openDataPortEditor(string compName,
   int portIndex, [MarshalAs(UnmanagedType.U1)] bool inDataPorts)
    {
     Module.PD_setUserError(0);
     char *nativeCompName = Module.ox(compName);
     // When Module.ox yields null, the method returns before the editor call; otherwise that
     // pointer is passed to Module.free after the call.
     if (nativeCompName == null) return;
     byte nativeInDataPorts;
     if (inDataPorts == false)
      nativeInDataPorts = 0;
     else
      nativeInDataPorts = 1;
     Module.VP_openDataPortEditor(nativeCompName, portIndex, nativeInDataPorts);
     Module.free(nativeCompName);
    }
    
  public unsafe void printProgram(
   IntPtr hdcPtr,
   [MarshalAs(UnmanagedType.U1)] bool print,
   [MarshalAs(UnmanagedType.U1)] bool whiteBackground,
   int marginLeft, int marginTop, int marginRight, int marginBottom)
    {
     // The device-context pointer and the four margins pass through unchanged, in left, top,
     // right, bottom order, while print and whiteBackground become bytes 1 or 0.
     void *nativeHdcPtr = hdcPtr.ToPointer();
     byte nativePrint;
     if (print == false)
      nativePrint = 0;
     else
      nativePrint = 1;
     byte nativeWhiteBackground;
     if (whiteBackground == false)
      nativeWhiteBackground = 0;
     else
      nativeWhiteBackground = 1;
     Module.VP_printProgram(nativeHdcPtr, nativePrint, nativeWhiteBackground,
      marginLeft, marginTop, marginRight, marginBottom);
    }

  public void editCmdStack()
    {
     // editCmdStack, editCurCompArgs and compViewerUpdate forward directly without resetting the
     // user error.
     Module.VP_editCmdStack();
    }
    
  public void editCurCompArgs()
    {
     Module.VP_editCurCompArgs();
    }

  public void compViewerUpdate()
    {
     Module.VP_compViewerUpdate();
    }
 }
}
