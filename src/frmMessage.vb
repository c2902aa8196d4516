' Shows a modal message dialog with an icon, a text and one to four buttons, then returns which
' button was chosen. dimet_ShowMessageBox stores the button type and text in fields, sizes the
' form to the text and the button count, lays the buttons out and blocks in ShowDialog. The shared
' click handler maps the clicked button's position to a Msg_Buttons value in meMsgReturn and
' closes the form. The function then reads that field, turning zero into CANCEL. Callers must use
' dimet_ShowMessageBox rather than showing the form directly, because the click mapping depends on
' meMsgButtonType being set first.
Option Explicit On

Imports System.Windows.Forms

Partial Public Class frmMessage
    Inherits RTLForm

#Region "Variables and Enums"

    ''' <summary>
    ''' Limits in pixels for the computed form width. The width is raised to MIN_WIDTH and cut to
    ''' MAX_WIDTH before the height is derived from it.
    ''' </summary>
    Private Const MIN_WIDTH As Integer = 180
    Private Const MAX_WIDTH As Integer = 650
    Private Const MIN_HEIGHT As Integer = 170

    Private mTotButtons As Integer

    Private meMsgButtonType As Msg_ButtonType
    Private meMsgIconType As Msg_IconType
    ''' <summary>
    ''' Written by the click handler and read after ShowDialog returns. Zero means no button set it,
    ''' which the function reports as CANCEL.
    ''' </summary>
    Private meMsgReturn As Msg_Buttons

    Private resIcons As System.Resources.ResourceManager

    ''' <summary>
    ''' Kept so the email option in the click handler can quote the message in the mail body.
    ''' </summary>
    Private msMsgText As String

    ''' <summary>
    ''' Tooltip texts for each button role, copied from the optional arguments on every call.
    ''' </summary>
    Private sOK As String
    Private sCancel As String
    Private sApply As String
    Private sDone As String
    Private sYes As String
    Private sYesToAll As String
    Private sNo As String
    Private sRetry As String
    Private sEmail As String

    ''' <summary>
    ''' Each value fixes which captions go on buttons 1 to 4, left to right. The click handler
    ''' relies on that same order to map a button back to a result.
    ''' </summary>
    Public Enum Msg_ButtonType
        OK = 1
        DONE = 2
        OK_CANCEL = 3
        OK_CANCEL_APPLY = 4
        OK_CANCEL_RETRY = 5
        YES_NO_CANCEL = 6
        YES_NO = 7
        YES_YESTOALL_NO_CANCEL = 8
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a zero meMsgReturn can stand for "no choice made".
    ''' </summary>
    Public Enum Msg_Buttons
        OK = 1
        CANCEL = 2
        APPLY = 3
        RETRY = 4
        DONE = 5
        YES = 6
        NO = 7
        YESTOALL = 8
    End Enum

    ''' <summary>
    ''' The enum values do not equal ImageList1 indices: CRITICAL uses image 0, EXCLAMATION 1,
    ''' INFORMATION 2 and QUESTION 3.
    ''' </summary>
    Public Enum Msg_IconType
        INFORMATION = 1
        QUESTION = 2
        CRITICAL = 3
        EXCLAMATION = 4
    End Enum

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "DiProperties and DiMethods"


    ''' <summary>
    ''' Passes the flag through to the Mirrored property of the RTLForm base.
    ''' </summary>
    Public WriteOnly Property diprop_SetRTL() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                Me.Mirrored = True
            Else
                Me.Mirrored = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' bLngBased controls only whether the given font is applied to the label; when False,
    ''' sFontName, iFontSize and oFontStyle are ignored. bShowEmailOption has an effect only with
    ''' Msg_ButtonType.OK.
    ''' </summary>
    Public Function dimet_ShowMessageBox(ByVal sMsgText As String, ByVal eIconType As Msg_IconType, ByVal eButtonType As Msg_ButtonType, _
             ByVal sFontName As String, ByVal iFontSize As Integer, ByVal oFontStyle As FontStyle, _
             Optional ByVal bLngBased As Boolean = True, _
             Optional ByVal sOK_ToolTip As String = "", _
             Optional ByVal sCancel_ToolTip As String = "", _
             Optional ByVal sApply_ToolTip As String = "", _
             Optional ByVal sDone_ToolTip As String = "", _
             Optional ByVal sYes_ToolTip As String = "", _
             Optional ByVal sNo_ToolTip As String = "", _
             Optional ByVal sRetry_ToolTip As String = "", _
             Optional ByVal sEmail_ToolTip As String = "", _
             Optional ByVal sYesToAll_ToolTip As String = "", _
             Optional ByVal bShowEmailOption As Boolean = False) As Msg_Buttons


        ' Message text
        msMsgText = sMsgText


        ' Hide every button first. Only the first nButtonCount buttons are shown again below.
        cmdBut1.Visible = False
        cmdBut2.Visible = False
        cmdBut3.Visible = False
        cmdBut4.Visible = False

        ' Button Type
        meMsgButtonType = eButtonType


        sOK = sOK_ToolTip
        sCancel = sCancel_ToolTip
        sApply = sApply_ToolTip
        sDone = sDone_ToolTip
        sRetry = sRetry_ToolTip
        sYes = sYes_ToolTip
        sNo = sNo_ToolTip
        sEmail = sEmail_ToolTip
        sYesToAll = sYesToAll_ToolTip


        ' Icon Type
        meMsgIconType = eIconType
        ' There is no Case Else, so an unlisted icon value leaves picIcon with whatever image it
        ' already had.
        Select Case meMsgIconType
            Case Msg_IconType.CRITICAL
                picIcon.Image = ImageList1.Images.Item(0)
            Case Msg_IconType.EXCLAMATION
                picIcon.Image = ImageList1.Images.Item(1)
            Case Msg_IconType.INFORMATION
                picIcon.Image = ImageList1.Images.Item(2)
            Case Msg_IconType.QUESTION
                picIcon.Image = ImageList1.Images.Item(3)
        End Select

        lblMessage.AutoSize = True
        If bLngBased = True Then
            'message set based on locale's lang font
            lblMessage.Font = New Font(sFontName, iFontSize, oFontStyle)
        End If

        lblMessage.AutoSize = True
        ' With AutoSize on, the label grows to the unwrapped width of the text. That width is read
        ' back into nWidth once the buttons are chosen.
        lblMessage.Text = sMsgText

        lblMessage.AutoSize = True
        lblMessage.Refresh()

        Dim i As Integer
        Dim nWidth As Integer
        Dim nNewWidth As Integer

        Dim nButtonCount As Integer
        ' Names beyond nButtonCount stay Nothing; only the first nButtonCount are copied to
        ' buttons.
        Dim defBut1Name, defBut2Name, defBut3Name, defBut4Name As String
        ' A new ToolTip is created on each call and disposed once the dialog has closed.
        Dim t As New ToolTip
        ' Set buttons labels
        Select Case meMsgButtonType
            Case Msg_ButtonType.DONE
                nButtonCount = 1
                defBut1Name = "Done"
                t.SetToolTip(Me.cmdBut1, sDone)

            Case Msg_ButtonType.OK
                nButtonCount = 1
                defBut1Name = "OK"
                t.SetToolTip(Me.cmdBut1, sOK)
                ' The email option adds a second button, so the button-width minimum and the
                ' centring below both count two buttons.
                If bShowEmailOption Then
                    nButtonCount = 2
                    defBut2Name = "Email"
                    t.SetToolTip(Me.cmdBut2, sEmail)
                End If
            Case Msg_ButtonType.OK_CANCEL
                nButtonCount = 2
                defBut1Name = "OK"
                defBut2Name = "Cancel"
                t.SetToolTip(Me.cmdBut1, sOK)
                t.SetToolTip(Me.cmdBut2, sCancel)
            Case Msg_ButtonType.OK_CANCEL_APPLY
                nButtonCount = 3
                defBut1Name = "OK"
                defBut2Name = "Cancel"
                defBut3Name = "Apply"
                t.SetToolTip(Me.cmdBut1, sOK)
                t.SetToolTip(Me.cmdBut2, sCancel)
                t.SetToolTip(Me.cmdBut3, sApply)
            Case Msg_ButtonType.OK_CANCEL_RETRY
                nButtonCount = 3
                defBut1Name = "OK"
                defBut2Name = "Cancel"
                defBut3Name = "Retry"
                t.SetToolTip(Me.cmdBut1, sOK)
                t.SetToolTip(Me.cmdBut2, sCancel)
                t.SetToolTip(Me.cmdBut3, sRetry)
            Case Msg_ButtonType.YES_NO
                nButtonCount = 2
                defBut1Name = "Yes"
                defBut2Name = "No"
                t.SetToolTip(Me.cmdBut1, sYes)
                t.SetToolTip(Me.cmdBut2, sNo)
            Case Msg_ButtonType.YES_NO_CANCEL
                nButtonCount = 3
                defBut1Name = "Yes"
                defBut2Name = "No"
                defBut3Name = "Cancel"
                t.SetToolTip(Me.cmdBut1, sYes)
                t.SetToolTip(Me.cmdBut2, sNo)
                t.SetToolTip(Me.cmdBut3, sCancel)
            Case Msg_ButtonType.YES_YESTOALL_NO_CANCEL
                nButtonCount = 4
                defBut1Name = "Yes"
                defBut2Name = "Yes To All"
                defBut3Name = "No"
                defBut4Name = "Cancel"
                t.SetToolTip(Me.cmdBut1, sYes)
                t.SetToolTip(Me.cmdBut2, sYesToAll)
                t.SetToolTip(Me.cmdBut3, sNo)
                t.SetToolTip(Me.cmdBut4, sCancel)
        End Select

        nWidth = lblMessage.Width
        lblMessage.AutoSize = False
        ' Adds a 50 px right margin to the text's right edge. For example, a label at Left 60 with
        ' text 40 px wide gives 150, which is raised to MIN_WIDTH 180.
        nNewWidth = lblMessage.Left + nWidth + 50
        nNewWidth = IIf(nNewWidth < MIN_WIDTH, MIN_WIDTH, nNewWidth)

        Dim nMinFormWidthByButtonCount As Integer
        ' Assumes 73 px buttons with 6 px gaps and 10 px margins on each side. Four buttons give
        ' 292 + 18 + 20 = 330 and one button gives 93. If no case above matched, the count is 0
        ' and this yields 14.
        nMinFormWidthByButtonCount = (nButtonCount * 73) + ((nButtonCount - 1) * 6) + 10 + 10
        nNewWidth = IIf(nNewWidth < nMinFormWidthByButtonCount, nMinFormWidthByButtonCount, nNewWidth)

        ' Past 650 px the label is narrowed to fit the form, so its text will wrap onto more
        ' lines.
        If nNewWidth > MAX_WIDTH Then
            nNewWidth = MAX_WIDTH
            lblMessage.Width = nNewWidth - lblMessage.Left - 50
        End If


        ' Auto Height of FORM: it grows only when the wrapped text needs more lines than fit

        Me.Width = nNewWidth

        ' The label gets the space down to 5 px above the button panel.
        lblMessage.Height = panelButtons.Top - lblMessage.Top - 5
        ' Switches the label from its single-line width to the width inside the final form, with
        ' AutoSize already off so wrapping can apply.
        lblMessage.Width = nNewWidth - lblMessage.Left - 50
        ' GetPreferredSize with a height of 0 returns the wrapped height at this width, and the
        ' form grows by the amount that exceeds the label's space. With 60 px available and 95 px
        ' needed, the form grows by 35; with 40 px needed it grows by 0. Math.Max keeps the form
        ' from shrinking.
        Me.Height += Math.Max(0, lblMessage.GetPreferredSize(New Size(lblMessage.Width, 0)).Height - lblMessage.Height)
        ' The label height is derived again from panelButtons.Top after the form height has
        ' changed.
        lblMessage.Height = panelButtons.Top - lblMessage.Top - 5


        Select Case nButtonCount
            Case 1
                cmdBut1.Text = defBut1Name
            Case 2
                cmdBut1.Text = defBut1Name
                cmdBut2.Text = defBut2Name
            Case 3
                cmdBut1.Text = defBut1Name
                cmdBut2.Text = defBut2Name
                cmdBut3.Text = defBut3Name
            Case 4
                cmdBut1.Text = defBut1Name
                cmdBut2.Text = defBut2Name
                cmdBut3.Text = defBut3Name
                cmdBut4.Text = defBut4Name
        End Select

        ' Buttons are placed left to right in order, each 6 px after the previous one's right
        ' edge, and only the first nButtonCount become visible.
        For i = 1 To nButtonCount
            If i = 1 Then
                ' Centres the button group in the panel, then adds 10 to skip the left margin
                ' counted in nMinFormWidthByButtonCount. With a panel 330 px wide and two buttons
                ' (group 172), Left = 165 - 86 + 10 = 89. The group is centred exactly only when
                ' each button is 73 px wide.
                cmdBut1.Left = (panelButtons.Width / 2) - (nMinFormWidthByButtonCount / 2) + 10
                cmdBut1.Visible = True
            ElseIf i = 2 Then
                cmdBut2.Left = cmdBut1.Left + cmdBut1.Width + 6
                cmdBut2.Visible = True
            ElseIf i = 3 Then
                cmdBut3.Left = cmdBut2.Left + cmdBut2.Width + 6
                cmdBut3.Visible = True
            ElseIf i = 4 Then
                cmdBut4.Left = cmdBut3.Left + cmdBut3.Width + 6
                cmdBut4.Visible = True
            End If
        Next
        ' Blocks until the click handler closes the form or the user closes the window.
        Me.ShowDialog()
        t.Dispose()

        ' This covers closing the window without a button and the email path, both of which leave
        ' the field unset on a fresh form.
        If meMsgReturn = 0 Then
            meMsgReturn = Msg_Buttons.CANCEL
        End If
        dimet_ShowMessageBox = meMsgReturn
    End Function

#End Region

    ''' <summary>
    ''' One handler serves all four buttons and identifies the sender by its lower-cased control
    ''' Name. A button with any other name leaves nButtonIndex at 0.
    ''' </summary>
    Private Sub cmdBut1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBut1.Click, cmdBut2.Click, cmdBut3.Click, cmdBut4.Click
        Dim nButtonIndex As Integer
        Select Case CType(sender, Button).Name.ToLower
            Case "cmdbut1"
                nButtonIndex = 1
            Case "cmdbut2"
                nButtonIndex = 2
            Case "cmdbut3"
                nButtonIndex = 3
            Case "cmdbut4"
                nButtonIndex = 4
        End Select
        ' The position-to-result mapping must match the caption order set in dimet_ShowMessageBox;
        ' changing one without the other returns the wrong value.
        Select Case meMsgButtonType
            ' Returns the enumerate as described in return in legacy code
            Case Msg_ButtonType.OK
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.OK
                Else
                    ' The email button opens a mail form whose body holds blank lines, a
                    ' separator, the current date and time, and the message text. It does not set
                    ' meMsgReturn, and the form still closes afterwards.
                    Dim aFrmMail As New frmEmail
                    aFrmMail.txtBody.Text = vbCrLf & vbCrLf & vbCrLf & "--------------------------------------------" & vbCrLf & _
                        "Date: " & Date.Now & vbCrLf & vbCrLf & msMsgText & vbCrLf & "--------------------------------------------" & vbCrLf
                    aFrmMail.ShowDialog()
                    aFrmMail.Dispose()
                End If
            Case Msg_ButtonType.OK_CANCEL
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.OK
                Else
                    meMsgReturn = Msg_Buttons.CANCEL
                End If
            Case Msg_ButtonType.OK_CANCEL_APPLY
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.OK
                ElseIf nButtonIndex = 2 Then
                    meMsgReturn = Msg_Buttons.CANCEL
                Else
                    meMsgReturn = Msg_Buttons.APPLY
                End If
            Case Msg_ButtonType.OK_CANCEL_RETRY
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.OK
                ElseIf nButtonIndex = 2 Then
                    meMsgReturn = Msg_Buttons.CANCEL
                Else
                    meMsgReturn = Msg_Buttons.RETRY
                End If
            Case Msg_ButtonType.YES_NO
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.YES
                Else
                    meMsgReturn = Msg_Buttons.NO
                End If
            Case Msg_ButtonType.YES_NO_CANCEL
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.YES
                ElseIf nButtonIndex = 2 Then
                    meMsgReturn = Msg_Buttons.NO
                Else
                    meMsgReturn = Msg_Buttons.CANCEL
                End If
            Case Msg_ButtonType.YES_YESTOALL_NO_CANCEL
                If nButtonIndex = 1 Then
                    meMsgReturn = Msg_Buttons.YES
                ElseIf nButtonIndex = 2 Then
                    meMsgReturn = Msg_Buttons.YESTOALL
                ElseIf nButtonIndex = 3 Then
                    meMsgReturn = Msg_Buttons.NO
                Else
                    meMsgReturn = Msg_Buttons.CANCEL
                End If
            ' DONE has a single button, so any click returns DONE.
            Case Msg_ButtonType.DONE
                meMsgReturn = Msg_Buttons.DONE
        End Select
        ' Closing Form
        Me.Close()
    End Sub

End Class
