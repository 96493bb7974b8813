' Shows a modeless dialog with an item's author, revision, date, launcher, software version and
' optional description. The constructor lines each value label up just after its caption label.
' doShow fills a new instance and shows it owned by the given parent.
Imports peldeVio.Utility

Public NotInheritable Class frmAboutAuthor

#Region "Constructor"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ResourceManagerLite.ManageResource(Me)


        ' These run after ManageResource, so they use the labels' positions and widths as they
        ' stand at that point.
        AppendControl(lblOfAuthor, lblAuthor)
        AppendControl(lblOfRevAuthor, lblRevAuthor)
        AppendControl(lblOfRevision, lblRevision)
        AppendControl(lblOfDate, lblDate)
        AppendControl(lblOfLauncher, lblLauncher)
        AppendControl(lblOfSoftwareVersion, lblSoftwareVersion)
        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    ''' <summary>
    ''' Puts the second control's left edge at the first one's right edge plus GAP. Example: Left
    ''' 10, Width 60, GAP 0 gives Left 70.
    ''' </summary>
    Private Sub AppendControl(ByVal firstControl As Control, ByVal secondControl As Control, _
                        Optional ByVal GAP As Integer = 0)
        secondControl.Left = firstControl.Left + firstControl.Width + GAP
    End Sub

    ''' <summary>
    ''' Returns right after Show, since the form is modeless. The Title is appended to the window
    ''' caption in parentheses and also used as the group caption.
    ''' </summary>
    Public Shared Sub doShow(ByVal parentForm As Form, ByVal Title As String, _
                             ByVal Author As String, ByVal Revision As String, ByVal RevAuthor As String, _
                             ByVal rilDate As String, ByVal Launcher As String, _
                             ByVal SoftwareVersion As String, ByVal Description As String)
        Dim oAuthorInfoForm As New frmAboutAuthor()
        oAuthorInfoForm.Text &= " (" & Title & ")"

        oAuthorInfoForm.fraData.Text = Title

        oAuthorInfoForm.lblAuthor.Text = Author


        oAuthorInfoForm.lblRevision.Text = Revision
        oAuthorInfoForm.lblRevAuthor.Text = RevAuthor

        oAuthorInfoForm.lblDate.Text = rilDate

        oAuthorInfoForm.lblLauncher.Text = Launcher

        oAuthorInfoForm.lblSoftwareVersion.Text = SoftwareVersion

        ' The description label appears only for a non-empty Description. Otherwise it keeps its
        ' designer visibility.
        If Not String.IsNullOrEmpty(Description) Then
            oAuthorInfoForm.lblDescription.Text = Description
            oAuthorInfoForm.lblDescription.Visible = True
        End If

        oAuthorInfoForm.Show(parentForm)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub

End Class
