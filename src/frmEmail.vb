''' <summary>
''' Email dialog: cmdBut1 posts txtBody's text through WebInstance.Send and then closes, so a
''' failing send leaves it open; cmdBut2 closes without sending.
''' </summary>
Public Class frmEmail

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub cmdBut1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBut1.Click
        Dim aWebInstance As New WebInstance(txtBody.Text)
        aWebInstance.Send()
        Me.Close()
    End Sub

    Private Sub cmdBut2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBut2.Click

        Me.Close()
    End Sub
End Class
