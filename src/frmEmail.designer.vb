Partial Class frmEmail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    Friend WithEvents txtBody As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBut2 As System.Windows.Forms.Button
    Friend WithEvents cmdBut1 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtBody = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdBut2 = New System.Windows.Forms.Button()
        Me.cmdBut1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtBody
        '
        Me.txtBody.Location = New System.Drawing.Point(16, 32)
        Me.txtBody.Multiline = True
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(336, 192)
        Me.txtBody.TabIndex = 0
        Me.txtBody.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(312, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Email to DevInfo Support Group"
        '
        'cmdBut2
        '
        Me.cmdBut2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut2.Location = New System.Drawing.Point(280, 232)
        Me.cmdBut2.Name = "cmdBut2"
        Me.cmdBut2.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut2.TabIndex = 9
        Me.cmdBut2.Text = "Cancel"
        '
        'cmdBut1
        '
        Me.cmdBut1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut1.Location = New System.Drawing.Point(202, 232)
        Me.cmdBut1.Name = "cmdBut1"
        Me.cmdBut1.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut1.TabIndex = 8
        Me.cmdBut1.Text = "OK"
        '
        'frmEmail
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 266)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdBut2)
        Me.Controls.Add(Me.cmdBut1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBody)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmEmail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send Email"
        Me.ResumeLayout(False)

    End Sub

End Class
