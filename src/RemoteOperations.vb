' Exposes IElevatedOperations across an application-domain or process boundary: as a
' MarshalByRefObject it is called by reference, so every method runs where the instance lives.
' Registry calls go to a LocalOperations instance, Ping lets a caller check the link, and
' Terminate exits the hosting application.
Imports peldeVio.Utility
Imports System.Windows.Forms

Public Class RemoteOperations
	Inherits MarshalByRefObject
	Implements IElevatedOperations

	Private oCmdProcessor As LocalOperations

	Public Sub New()
		oCmdProcessor = New LocalOperations
	End Sub

	Public Function Ping() As String
		Return "Pong"
	End Function

	Public Function ChangeUserChoice(ByVal ext As String, ByVal className As String) As Boolean Implements IElevatedOperations.ChangeUserChoice
		Return oCmdProcessor.ChangeUserChoice(ext, className)
	End Function

	Public Sub SilentDeleteSubKeyTree(ByVal sKeyDestination As String) Implements IElevatedOperations.SilentDeleteSubKeyTree
		oCmdProcessor.SilentDeleteSubKeyTree(sKeyDestination)
	End Sub

	Public Function ExecuteProcess(ByVal Exedir As String, ByVal Parameter As String, ByVal WorkDir As String, Optional ByVal WindowState As FormWindowState = FormWindowState.Normal) As Boolean Implements IElevatedOperations.ExecuteProcess
		' Calls Shell directly with False rather than going through oCmdProcessor.
		Return Shell.ExecuteProcess(Exedir, Parameter, WorkDir, WindowState, False, ProcessWindowStyle.Normal)
	End Function

	Public Sub Terminate() Implements IElevatedOperations.Terminate
		Application.Exit()
	End Sub
End Class
