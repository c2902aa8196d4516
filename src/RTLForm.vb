' Form that can lay out its window right to left. The Mirrored flag is read inside CreateParams,
' which adds layout-mirroring extended styles to the form's window and, for an MDI child, to its
' parent. Setting Mirrored raises the right-to-left change notification.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class RTLForm
    Inherits Form

    Const WS_EX_LAYOUTRTL As Integer = &H400000 ' Right to Left layout
    Const WS_EX_NOINHERITLAYOUT As Integer = &H100000 ' Disable inheritence of mirroring by children
    Const GWL_EXSTYLE As Integer = -20

    Dim _RTL As Boolean

    Declare Auto Function GetWindowLong Lib "User32.dll" Alias "GetWindowLongA" (ByVal hWnd As IntPtr, _
        ByVal index As Integer) As Integer

    Declare Auto Function SetWindowLong Lib "User32.dll" Alias "SetWindowLongA" (ByVal hWnd As IntPtr, _
        ByVal index As Integer, _
        ByVal ExStyle As Integer) As Integer

    <Category("Appearance"), _
    Description("Indicates whether the form should be mirrored or not."), _
    DefaultValue(False), _
    Localizable(True)> _
    Public Property Mirrored() As Boolean
        Get
            Return _RTL
        End Get
        Set(ByVal Value As Boolean)
            ' _RTL is assigned before the notification, so the new value stays set even when a
            ' handler throws and the exception is swallowed.
            Try
                Me._RTL = Value
                MyBase.OnRightToLeftChanged(EventArgs.Empty)
            Catch ex As Exception

            End Try
        End Set
    End Property

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            If Mirrored() = True Then
                ' The MDI parent window's existing style is read and OR-ed with the mirroring
                ' bits, then written back, so its other extended styles survive.
                If IsMdiChild And Not cp.Parent.Equals(IntPtr.Zero) Then
                    SetWindowLong(cp.Parent, GWL_EXSTYLE, GetWindowLong(cp.Parent, GWL_EXSTYLE) Or WS_EX_LAYOUTRTL Or WS_EX_NOINHERITLAYOUT)
                End If
                ' The design surface is left unmirrored, although the MDI parent can still be
                ' changed above.
                If Not Me.DesignMode Then
                    cp.ExStyle = cp.ExStyle Or WS_EX_LAYOUTRTL Or WS_EX_NOINHERITLAYOUT
                End If
            End If
            Return cp
        End Get
    End Property

    Private Sub InitializeComponent()
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(256, 266)
        Me.Name = "RTLForm"

    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
    End Sub
End Class
