Public Class WebInstance

    Private m_BodyText As String

    ''' <summary>
    ''' Keeps pBody as given, with no check for null or empty text.
    ''' </summary>
    Public Sub New(ByVal pBody As String)
        m_BodyText = pBody

    End Sub

    ''' <summary>
    ''' Posts the body to the support service at the host program's appSettings key SupportEmailUrl.
    ''' </summary>
    Public Sub Send()
        Using client As New WebClient
            client.UploadString(ConfigurationManager.AppSettings("SupportEmailUrl"), m_BodyText)
        End Using
    End Sub
End Class
