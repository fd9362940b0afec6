/*
 * Declares four delegate types for workbook events, all returning void. Every parameter is marked
 * as inbound, and each delegate marshals the workbook as a COM interface.
 */
namespace Old.Excel9.Interop {
    /// <summary>
    /// ComVisible(false) keeps this delegate type out of COM type information. The four delegates
    /// here all repeat it. Cancel is the only by-reference parameter in the file.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void AppEvents_WorkbookBeforeSaveEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Workbook Wb, [System.Runtime.InteropServices.InAttribute()] bool SaveAsUI, [System.Runtime.InteropServices.InAttribute()] ref bool Cancel);

    /// <summary>
    /// Takes only the workbook, like the open handler below.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void AppEvents_WorkbookDeactivateEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Workbook Wb);

    /// <summary>
    /// Sh is typed object and marshaled as IDispatch, so a handler must test or cast it before
    /// using sheet members.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void AppEvents_WorkbookNewSheetEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Workbook Wb, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)] object Sh);

    /// <summary>
    /// Has the same single-argument shape as the deactivate handler.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    public delegate void AppEvents_WorkbookOpenEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] Workbook Wb);
}
