' The four system icon kinds a dialog can show.
Namespace Utility.Window
Public Enum eSysIcons
    Information
    Question
    Warning
    [Error]
End Enum
End Namespace
