''' <summary>
''' Dialog that, on load, makes Butt_ok respond to Enter and centres itself using the primary
''' screen's working-area size; clicking Butt_ok closes it.
''' </summary>
Public Class frmAboutBox
    Inherits System.Windows.Forms.Form

    Private Sub frmAboutBox_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.AcceptButton = Butt_ok
        Me.Top = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
        Me.Left = (System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
    End Sub

    Private Sub Butt_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butt_ok.Click

        Me.Close()

    End Sub
End Class
