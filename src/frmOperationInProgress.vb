''' <summary>
''' A small progress window shown over the main form while a counted operation runs; Start sets the
''' message and range, then each AddStep advances the bar by one.
''' </summary>
Public Class frmOperationInProgress

    Public Sub New()

        ' Essa chamada eh necessária para o Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização de método após a InitializeComponent().
        Utility.ResourceManagerLite.ManageResource(Me)
    End Sub

    Public Sub Start(ByVal nMaxCycle As Integer, ByVal sMsg As String)
        ' Hidden first so Show can reopen it owned by the main form.
        Visible = False
        lblMsg.Text = sMsg
        ProgressBar1.Maximum = nMaxCycle
        ProgressBar1.Value = 0
        Show(frmMain)
    End Sub

#Region " Other Event Handlers "

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Load and FormClosed keep the shared Forms list matched to the window's lifetime.
        Forms.Remove(Me)
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Forms.Add(Me)
    End Sub

#End Region

    Private Sub frmOperationInProgress_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Activate()
    End Sub

    Public Sub AddStep()
        ' Throws if called more times than the nMaxCycle given to Start.
        ProgressBar1.Value += 1
    End Sub
End Class
