Public Class WebInstance

    Private m_BodyText As String

    ''' <summary>
    ''' Keeps pBody as given, with no check for null or empty text.
    ''' </summary>
    Public Sub New(ByVal pBody As String)
        m_BodyText = pBody

    End Sub

    ''' <summary>
    ''' Posts the body to the support service at the host program's appSettings key SupportEmailUrl,
    ''' as UTF-8 text so that a message in any language arrives whole.
    ''' </summary>
    Public Sub Send()
        Using client As New WebClient
            client.Encoding = System.Text.Encoding.UTF8
            client.Headers(HttpRequestHeader.ContentType) = "text/plain; charset=utf-8"
            client.UploadString(ConfigurationManager.AppSettings("SupportEmailUrl"), m_BodyText)
        End Using
    End Sub
End Class
