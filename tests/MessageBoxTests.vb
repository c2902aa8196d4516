''' <summary>
''' xUnit tests drive frmMessage through dimet_ShowMessageBox and check what the user sees and what
''' the call returns. Ask hooks HandleCreated for layout checks and Shown for on-screen checks plus
''' the action that ends the dialog, then rethrows any layout failure once the call has returned.
''' Find locates controls by name, and TipOf reads a button's tooltip through reflection on its
''' MouseEnter handlers. The email test listens on the configured SupportEmailUrl and answers the
''' modal frmEmail from a timer, first with Cancel and then with OK.
''' </summary>
Public Class MessageBoxTests

    ' Shows box, runs sized on the layout the dialog set (before the platform's AutoScale enlarges
    ' it for its own font) and answer once it is on screen; each tooltip names its meaning.
    Private Shared Function Ask(ByVal box As frmMessage, ByVal sized As Action, ByVal answer As Action, ByVal text As String, _
            ByVal icon As frmMessage.Msg_IconType, ByVal layout As frmMessage.Msg_ButtonType, _
            Optional ByVal lngBased As Boolean = True, Optional ByVal email As Boolean = False) As frmMessage.Msg_Buttons
        ' The platform swallows what a HandleCreated handler throws, so a failure is thrown here.
        Dim failure As Exception = Nothing
        AddHandler box.HandleCreated, Sub()
                                          Try
                                              sized()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub
        ' Every answer passed in ends the dialog, either by a button click or by Close, and only
        ' then does dimet_ShowMessageBox return the value Ask hands back.
        AddHandler box.Shown, Sub() answer()
        ' Each tooltip is "tip " plus its button's caption, which is exactly what TipOf is checked
        ' against in the layout test.
        Ask = box.dimet_ShowMessageBox(text, icon, layout, "Serif", 14, FontStyle.Italic, lngBased, _
            "tip OK", "tip Cancel", "tip Apply", "tip Done", "tip Yes", "tip No", "tip Retry", "tip Email", "tip Yes To All", email)
        ' The captured failure surfaces here, after the modal call has returned, so xUnit sees it
        ' as a normal test failure.
        If failure IsNot Nothing Then Throw failure
    End Function

    Private Shared Function Find(ByVal form As Form, ByVal name As String) As Control
        ' Children are searched at every depth, and indexing (0) throws if no control has that
        ' name, so a renamed control fails the test here.
        Return form.Controls.Find(name, True)(0)
    End Function

    ' The dialog keeps its ToolTip nowhere but in the MouseEnter handler it hooks on each button.
    Private Shared Function TipOf(ByVal button As Control) As String
        ' Events is a protected member of Component, so it is read through reflection;
        ' MouseEnterEvent is the static key under which MouseEnter handlers are stored.
        Dim events As EventHandlerList = GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(button)
        Dim key = GetType(Control).GetField("MouseEnterEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' If the button has no MouseEnter handler at all, events(key) is Nothing and this line
        ' throws.
        For Each handler In events(key).GetInvocationList()
            If TypeOf handler.Target Is ToolTip Then Return CType(handler.Target, ToolTip).GetToolTip(button)
        Next
        ' Nothing means MouseEnter handlers exist but none of them belongs to a ToolTip.
        Return Nothing
    End Function

    <Fact>
    Public Sub EachButtonOfEachLayoutShowsItsCaptionAndReturnsItsAnswer()
        Dim layouts As New Dictionary(Of frmMessage.Msg_ButtonType, String()) From {
            {frmMessage.Msg_ButtonType.OK, {"OK"}},
            {frmMessage.Msg_ButtonType.DONE, {"Done"}},
            {frmMessage.Msg_ButtonType.OK_CANCEL, {"OK", "Cancel"}},
            {frmMessage.Msg_ButtonType.OK_CANCEL_APPLY, {"OK", "Cancel", "Apply"}},
            {frmMessage.Msg_ButtonType.OK_CANCEL_RETRY, {"OK", "Cancel", "Retry"}},
            {frmMessage.Msg_ButtonType.YES_NO_CANCEL, {"Yes", "No", "Cancel"}},
            {frmMessage.Msg_ButtonType.YES_NO, {"Yes", "No"}},
            {frmMessage.Msg_ButtonType.YES_YESTOALL_NO_CANCEL, {"Yes", "Yes To All", "No", "Cancel"}}}
        ' Placeholder art: one solid colour per icon type.
        Dim colours As Color() = {Color.Blue, Color.Lime, Color.Red, Color.Yellow}
        ' k counts buttons across all layouts, so the icon type cycles from one dialog to the
        ' next.
        Dim k As Integer
        For Each pair In layouts
            Dim captions = pair.Value
            Dim n = captions.Length
            For position = 1 To n
                k += 1
                ' Gives values 1 to 4: k=1 gives 2 (Lime), and k=4 gives 1 (Blue), matching
                ' colours(icon - 1).
                Dim icon As frmMessage.Msg_IconType = k Mod 4 + 1
                Dim box As New frmMessage()
                ' The loop variable is copied so the answer lambda clicks this iteration's
                ' position.
                Dim clicked = position
                ' Each of the n buttons is 73 wide, with 6 between neighbours and 20 of margin,
                ' and the dialog is never narrower than 180. For example, n=3 gives 219+12+20=251,
                ' while n=2 gives 172, which is raised to 180.
                Dim sized = Sub() Assert.Equal(Math.Max(180, n * 73 + (n - 1) * 6 + 20), box.Width)
                Dim answer = Sub()
                                 For i = 1 To 4
                                     Dim button = Find(box, "cmdBut" & i)
                                     ' Buttons past the layout's count must be hidden.
                                     Assert.Equal(i <= n, button.Visible)
                                     If i <= n Then
                                         Assert.Equal(captions(i - 1), button.Text)
                                         Assert.Equal("tip " & captions(i - 1), TipOf(button))
                                     End If
                                 Next
                                 Assert.Equal("Hi", Find(box, "lblMessage").Text)
                                 Assert.Equal(New Font("Serif", 14, FontStyle.Italic), Find(box, "lblMessage").Font)
                                 Assert.Equal(colours(icon - 1).ToArgb(), CType(CType(Find(box, "picIcon"), PictureBox).Image, Bitmap).GetPixel(16, 16).ToArgb())
                                 CType(Find(box, "cmdBut" & clicked), Button).PerformClick()
                             End Sub
                ' A caption maps to an enum name with its spaces removed and letters upper-cased,
                ' so "Yes To All" becomes YESTOALL.
                Dim expected As frmMessage.Msg_Buttons = [Enum].Parse(GetType(frmMessage.Msg_Buttons), captions(position - 1).Replace(" ", "").ToUpper())
                Assert.Equal(expected, Ask(box, sized, answer, "Hi", icon, pair.Key))
            Next
        Next
    End Sub

    <Fact>
    Public Sub LongTextWrapsAtMaxWidthInDesignerFontAndClosingReturnsCancel()
        Dim box As New frmMessage()
        Dim designerFont = box.Font
        ' 200 wide characters are far more than 650 pixels, forcing the label to wrap.
        Dim text = New String("w"c, 200)
        Dim label As Label = Find(box, "lblMessage")
        Dim sized = Sub()
                        ' With lngBased False, the label keeps the designer font rather than the
                        ' Serif 14 italic that Ask passes.
                        Assert.Equal(designerFont, label.Font)
                        Assert.Equal(650, box.Width)
                        ' The label ends 50 pixels short of the capped width, so its width is
                        ' whatever remains after its left offset.
                        Assert.Equal(650 - label.Left - 50, label.Width)
                        ' A preferred single-line width larger than the actual width shows that
                        ' the text wraps, and the next check shows the wrapped lines fit the
                        ' label's height.
                        Assert.True(label.PreferredWidth > label.Width)
                        Assert.True(label.GetPreferredSize(New Size(label.Width, 0)).Height <= label.Height)
                    End Sub
        ' Closing without any button click makes the call return CANCEL.
        Assert.Equal(frmMessage.Msg_Buttons.CANCEL, Ask(box, sized, AddressOf box.Close, text, frmMessage.Msg_IconType.INFORMATION, frmMessage.Msg_ButtonType.YES_NO, lngBased:=False))
    End Sub

    <Fact>
    Public Sub SetRTLMirrorsTheWindowThroughCreateParams()
        ' These are WS_EX_LAYOUTRTL and WS_EX_NOINHERITLAYOUT; both must be set together and
        ' cleared together.
        Const Mirroring As Integer = &H400000 Or &H100000
        ' CreateParams is protected, so it is read by reflection, and each read reflects the
        ' current diprop_SetRTL value.
        Dim createParams = GetType(Control).GetProperty("CreateParams", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim box As New frmMessage()
        box.diprop_SetRTL = True
        Assert.Equal(Mirroring, CType(createParams.GetValue(box), CreateParams).ExStyle And Mirroring)
        box.diprop_SetRTL = False
        Assert.Equal(0, CType(createParams.GetValue(box), CreateParams).ExStyle And Mirroring)
    End Sub

    <Fact>
    Public Sub EmailSendsTheNoteAndMessageToSupportOnOkAndNothingOnCancel()
        Dim listener As New HttpListener()
        listener.Prefixes.Add(ConfigurationManager.AppSettings("SupportEmailUrl"))
        listener.Start()
        ' The listener accepts just one request, so only OK may post; a post made on Cancel would
        ' complete this task too early.
        Dim received = Task.Run(Function()
                                    Dim context = listener.GetContext()
                                    Dim text = New StreamReader(context.Request.InputStream).ReadToEnd()
                                    context.Response.Close()
                                    Assert.Equal("text/plain; charset=utf-8", context.Request.ContentType)
                                    Return text
                                End Function)
        ' cmdBut2 of frmEmail is tried first and must send nothing, then cmdBut1 must send the
        ' edited body.
        For Each choice In {"cmdBut2", "cmdBut1"}
            Dim box As New frmMessage()
            Dim shown As String = Nothing
            Dim closed = False
            Dim reply As New Timer With {.Interval = 50}
            ' frmEmail is modal over the message box, so it is answered from the message loop.
            AddHandler reply.Tick, Sub()
                                       Dim mail = Application.OpenForms.OfType(Of frmEmail)().FirstOrDefault()
                                       ' The timer keeps ticking until frmEmail has appeared on
                                       ' screen.
                                       If mail Is Nothing OrElse Not mail.Visible Then Return
                                       reply.Stop()
                                       Dim body = Find(mail, "txtBody")
                                       shown = body.Text
                                       body.Text = "Deux fois déjà." & body.Text
                                       AddHandler mail.FormClosing, Sub() closed = True
                                       CType(Find(mail, choice), Button).PerformClick()
                                       ' A dialog that its button left open is closed here, so the test fails instead of hanging.
                                       If Not closed Then
                                           mail.Close()
                                           ' Resetting closed makes Assert.True(closed) fail when
                                           ' the button did not close the dialog.
                                           closed = False
                                       End If
                                   End Sub
            reply.Start()
            ' In an OK layout with the email option, cmdBut2 opens frmEmail, and the message box
            ' still returns CANCEL afterwards.
            Assert.Equal(frmMessage.Msg_Buttons.CANCEL, Ask(box, Sub() Return, Sub() CType(Find(box, "cmdBut2"), Button).PerformClick(), _
                "Disk is full.", frmMessage.Msg_IconType.CRITICAL, frmMessage.Msg_ButtonType.OK, email:=True))
            Assert.True(closed)
            ' The prefilled body is a dashed header with a Date line, a blank line, the message,
            ' and a closing dashed line.
            Assert.Matches("^\s+-+\r\nDate: .+\r\n\r\nDisk is full\.\r\n-+\r\n$", shown)
            ' OK must post within 5 seconds, while Cancel is given 200 ms in which nothing may
            ' arrive.
            Assert.Equal(choice = "cmdBut1", received.Wait(If(choice = "cmdBut1", 5000, 200)))
        Next
        ' The typed note must be sent first, followed by a line break.
        Assert.StartsWith("Deux fois déjà." & vbCrLf, received.Result)
        listener.Stop()
        Dim lost As New WebInstance("lost")
        Assert.Throws(Of WebException)(Sub() lost.Send())
    End Sub

End Class
