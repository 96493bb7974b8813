Namespace Utility.Window
    ''' <summary>
    ''' A Yes/No message box whose buttons take their texts from DES_DEFAULT_BUTTONS_TEXT, one text for each
    ''' eTaskDialogButtonCode separated by ";", and that can offer a "don't ask again" check box.
    ''' </summary>
    Public Class TaskDialog
        Inherits Form

        Public Shared ButtonsText As String = "OK;Cancel;Yes;No;Close"

        Private m_DontAskAgain As New CheckBox()

        Public Sub New(ByVal text As String, ByVal caption As String, ByVal icon As eSysIcons, ByVal defaultButton As eTaskDialogButtonCode, ByVal showDontAskAgain As Boolean)
            Me.Text = caption
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            AutoSize = True
            AutoSizeMode = AutoSizeMode.GrowAndShrink

            Dim pnl As New FlowLayoutPanel()
            pnl.FlowDirection = FlowDirection.TopDown
            pnl.AutoSize = True
            pnl.Padding = New Padding(10)
            Controls.Add(pnl)

            Dim pic As New PictureBox()
            pic.Image = Choose(icon + 1, SystemIcons.Information, SystemIcons.Question, SystemIcons.Warning, SystemIcons.Error).ToBitmap()
            pic.SizeMode = PictureBoxSizeMode.AutoSize
            Dim lbl As New Label()
            lbl.Text = text
            lbl.AutoSize = True
            lbl.MaximumSize = New Size(400, 0)
            Dim pnlText As New FlowLayoutPanel()
            pnlText.AutoSize = True
            pnlText.Controls.AddRange(New Control() {pic, lbl})
            pnl.Controls.Add(pnlText)

            m_DontAskAgain.Text = MyResources.DES_DONT_ASK_AGAIN
            m_DontAskAgain.AutoSize = True
            m_DontAskAgain.Visible = showDontAskAgain
            pnl.Controls.Add(m_DontAskAgain)

            Dim pnlButtons As New FlowLayoutPanel()
            pnlButtons.AutoSize = True
            pnl.Controls.Add(pnlButtons)
            Dim sTexts() As String = MyResources.DES_DEFAULT_BUTTONS_TEXT.Split(";"c)
            For Each code As eTaskDialogButtonCode In New eTaskDialogButtonCode() {eTaskDialogButtonCode.Yes, eTaskDialogButtonCode.No}
                Dim btn As New Button()
                btn.Text = sTexts(code)
                btn.DialogResult = If(code = eTaskDialogButtonCode.Yes, DialogResult.Yes, DialogResult.No)
                pnlButtons.Controls.Add(btn)
                If code = defaultButton Then AcceptButton = btn
            Next
            CancelButton = pnlButtons.Controls(1)
        End Sub

        Public ReadOnly Property DontAskAgain() As Boolean
            Get
                Return m_DontAskAgain.Checked
            End Get
        End Property

    End Class
End Namespace
