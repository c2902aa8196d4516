Public Class WebInstance

    Private m_BodyText As String

    ''' <summary>
    ''' Keeps pBody as given, with no check for null or empty text.
    ''' </summary>
    Public Sub New(ByVal pBody As String)
        m_BodyText = pBody

    End Sub
End Class
