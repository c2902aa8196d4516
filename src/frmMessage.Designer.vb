Partial Public Class frmMessage

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdBut1 As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    Friend WithEvents cmdBut4 As System.Windows.Forms.Button
    Friend WithEvents cmdBut3 As System.Windows.Forms.Button
    Friend WithEvents cmdBut2 As System.Windows.Forms.Button
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMessage))
        Me.lblMessage = New System.Windows.Forms.Label
        Me.panelButtons = New System.Windows.Forms.Panel
        Me.cmdBut4 = New System.Windows.Forms.Button
        Me.cmdBut3 = New System.Windows.Forms.Button
        Me.cmdBut2 = New System.Windows.Forms.Button
        Me.cmdBut1 = New System.Windows.Forms.Button
        Me.picIcon = New System.Windows.Forms.PictureBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(52, 15)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(166, 56)
        Me.lblMessage.TabIndex = 3
        Me.lblMessage.Text = "Label1"
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.cmdBut4)
        Me.panelButtons.Controls.Add(Me.cmdBut3)
        Me.panelButtons.Controls.Add(Me.cmdBut2)
        Me.panelButtons.Controls.Add(Me.cmdBut1)
        Me.panelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelButtons.Location = New System.Drawing.Point(0, 64)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(242, 40)
        Me.panelButtons.TabIndex = 5
        '
        'cmdBut4
        '
        Me.cmdBut4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut4.Location = New System.Drawing.Point(228, 10)
        Me.cmdBut4.Name = "cmdBut4"
        Me.cmdBut4.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut4.TabIndex = 9
        Me.cmdBut4.Text = "Button4"
        '
        'cmdBut3
        '
        Me.cmdBut3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut3.Location = New System.Drawing.Point(156, 10)
        Me.cmdBut3.Name = "cmdBut3"
        Me.cmdBut3.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut3.TabIndex = 8
        Me.cmdBut3.Text = "Button3"
        '
        'cmdBut2
        '
        Me.cmdBut2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut2.Location = New System.Drawing.Point(82, 10)
        Me.cmdBut2.Name = "cmdBut2"
        Me.cmdBut2.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut2.TabIndex = 7
        Me.cmdBut2.Text = "Button2"
        '
        'cmdBut1
        '
        Me.cmdBut1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBut1.Location = New System.Drawing.Point(10, 10)
        Me.cmdBut1.Name = "cmdBut1"
        Me.cmdBut1.Size = New System.Drawing.Size(73, 23)
        Me.cmdBut1.TabIndex = 6
        Me.cmdBut1.Text = "Button1"
        '
        'picIcon
        '
        Me.picIcon.Location = New System.Drawing.Point(9, 15)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(31, 22)
        Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIcon.TabIndex = 4
        Me.picIcon.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMessage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(242, 104)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.picIcon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DevInfo"
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
