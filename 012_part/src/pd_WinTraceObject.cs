/*
 * Internal subclass of obvafen.PD_WinInternet.PD_WinTraceObject that adds only an empty public
 * constructor.
 */
using obvafen;

internal class pd_WinTraceObject : obvafen.PD_WinInternet.PD_WinTraceObject
{
    /// <summary>
    /// Implicitly calls the base class's parameterless constructor.
    /// </summary>
    public pd_WinTraceObject() {} 
}
