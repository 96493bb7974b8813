Namespace Utility.Window
''' -----------------------------------------------------------------------------
''' <summary>
''' Specifies the buttons to show in the task dialog.
''' </summary>
''' -----------------------------------------------------------------------------
Public Enum eTaskDialogButtons

    ''' <summary>
    ''' Displays Yes and No button.
    ''' </summary>
    YesNo

    ''' <summary>
    ''' Displays Yes, No and Cancel buttons.
    ''' </summary>
    YesNoCancel

    ''' <summary>
    ''' Displays OK and Cancel buttons.
    ''' </summary>
    OKCancel

    ''' <summary>
    ''' Display OK button.
    ''' </summary>
    OK

    ''' <summary>
    ''' Closes the MessageBox. This parameter is for internal use only. Do not specify it in your code.
    ''' </summary>
    Close

    ''' <summary>
    ''' Display Cancel button.
    ''' </summary>
    Cancel

    ''' <summary>
    ''' Displays no buttons. DefaultButton can only be Default for this option.
    ''' </summary>
    None
End Enum
End Namespace
