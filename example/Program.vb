''' <summary>
''' Shows one message box from the command line and prints the button clicked:
''' Example.exe text ICON_TYPE BUTTON_TYPE [rtl] [email]
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        Dim box As New frmMessage()
        box.diprop_SetRTL = Array.IndexOf(args, "rtl", 3) >= 0
        Console.WriteLine(box.dimet_ShowMessageBox(args(0), [Enum].Parse(GetType(frmMessage.Msg_IconType), args(1)), _
            [Enum].Parse(GetType(frmMessage.Msg_ButtonType), args(2)), "Arial", 10, FontStyle.Regular, _
            bShowEmailOption:=Array.IndexOf(args, "email", 3) >= 0).ToString())
    End Sub

End Module
