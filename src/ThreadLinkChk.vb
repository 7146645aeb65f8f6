''' <summary>
''' Checks one URL at a time on a background thread. pvintBack is -1 while a check runs, then 0
''' when the server answered with a success or redirect status, and 1 on an error status, no
''' answer, a timeout or an address that cannot be requested. The caller puts it back to -1.
''' </summary>
Public Class ThreadLinkChk
    Public pvintBack As Integer = -1

    Private Const TIMEOUT_MS As Integer = 5000

    Private pvThread As Thread
    Private pvstrURL As String

    Public Sub ProcLinkChk(ByVal pstrURL As String)
        pvstrURL = pstrURL
        pvThread = New Thread(AddressOf subLinkChk)
        pvThread.IsBackground = True
        pvThread.Start()
    End Sub

    ''' <summary>Stops a check thread that still runs.</summary>
    Public Sub TaskAbort()
        If pvThread IsNot Nothing AndAlso pvThread.IsAlive Then
            pvThread.Abort()
        End If
    End Sub

    Private Sub subLinkChk()
        Dim pRequest As HttpWebRequest
        Dim pintBack As Integer = 1

        Try
            pRequest = WebRequest.Create(pvstrURL)
            pRequest.Method = "GET"
            pRequest.Timeout = TIMEOUT_MS
            ' A redirect is an answer of its own: it is not followed. Statuses of 400 and above
            ' throw a WebException.
            pRequest.AllowAutoRedirect = False
            pRequest.GetResponse().Close()
            pintBack = 0
        Catch ex As Exception
        End Try
        ' Set last, so that an abort during the request leaves pvintBack as it is.
        pvintBack = pintBack
    End Sub

End Class
