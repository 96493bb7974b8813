' Button results a dialog can return; Ok is 0, so a default value reads as Ok.
Namespace Utility.Window
''' -----------------------------------------------------------------------------
''' <summary>
''' Dialog return codes.
''' </summary>
''' -----------------------------------------------------------------------------
Public Enum eTaskDialogButtonCode
    Ok
    Cancel
    Yes
    No
    Close
End Enum
End Namespace
