<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program through Sub Main as a user does, on a profile folder of the test's own, and
''' answers the message boxes it shows.
''' </summary>
Friend Module TestKit
    ''' <summary>The text of every message box shown while RunMain ran.</summary>
    Friend Shown As New List(Of String)
    ''' <summary>How the next message boxes are answered; with none left, No.</summary>
    Friend Answers As New Queue(Of DialogResult)
    ''' <summary>How many times frmINGcan's cancel button is pressed while a check runs.</summary>
    Friend CancelPresses As Integer

    ''' <summary>
    ''' Points ApplicationData at a new empty folder, removes the favourites data and returns
    ''' the folder.
    ''' </summary>
    Friend Function NewUser() As String
        Dim pstrDir As String = Path.Combine(Path.GetTempPath(), "pritelio-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(pstrDir)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", pstrDir)
        File.Delete(clsHTMtempXmlBASE.XML_PATH)
        Shown.Clear()
        Answers.Clear()
        CancelPresses = 0
        Return pstrDir
    End Function

    ''' <summary>A Firefox profile whose bookmarks.html holds the given anchors.</summary>
    Friend Sub WriteFirefox(ByVal pstrUser As String, ByVal ParamArray pstrAnchors() As String)
        Dim pstrFF As String = Path.Combine(pstrUser, "Mozilla", "Firefox")
        Directory.CreateDirectory(Path.Combine(pstrFF, "Profiles", "ab.default"))
        File.WriteAllText(Path.Combine(pstrFF, "profiles.ini"), _
            "[General]" & vbLf & "StartWithLastProfile=1" & vbLf & vbLf & "[Profile0]" & vbLf & _
            "Name=default" & vbLf & "IsRelative=1" & vbLf & "Path=Profiles/ab.default" & vbLf)
        File.WriteAllText(Path.Combine(pstrFF, "Profiles", "ab.default", "bookmarks.html"), _
            "<!DOCTYPE NETSCAPE-Bookmark-file-1>" & vbLf & "<DL><p>" & vbLf & _
            String.Join(vbLf, pstrAnchors.Select(Function(a) "    <DT>" & a)) & vbLf & "</DL><p>" & vbLf)
    End Sub

    ''' <summary>Bookmarks for Firefox, each (title, URL).</summary>
    Friend Sub WriteFirefoxLinks(ByVal pstrUser As String, ByVal ParamArray pstrLinks()() As String)
        WriteFirefox(pstrUser, pstrLinks.Select(Function(l) "<A HREF=""" & l(1) & """>" & l(0) & "</A>").ToArray)
    End Sub

    ''' <summary>
    ''' Runs Sub Main with pstrArgs and, once frmFav shows, pAct on it; then closes frmFav if it is
    ''' still open and returns when Sub Main does.
    ''' </summary>
    Friend Sub RunMain(ByVal pAct As Action(Of frmFav), ByVal ParamArray pstrArgs() As String)
        Dim pStart As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim pAnswer As New System.Windows.Forms.Timer With {.Interval = 50}
        Dim pErr As Exception = Nothing

        AddHandler pAnswer.Tick, AddressOf AnswerForms
        AddHandler pStart.Tick, _
            Sub()
                Dim frm As frmFav = Application.OpenForms.OfType(Of frmFav).FirstOrDefault
                ' Not yet, or from a message box that frmFav's Load shows.
                If frm Is Nothing OrElse New StackTrace().GetFrames.Any(Function(f) f.GetMethod.Name = "frmFav_Load") Then Return
                pStart.Stop()
                Try
                    pAct(frm)
                Catch ex As Exception
                    pErr = ex
                End Try
                If Not frm.IsDisposed Then frm.Close()
            End Sub
        pAnswer.Start()
        pStart.Start()
        modMain.Main(pstrArgs)
        pAnswer.Dispose()
        pStart.Dispose()
        If pErr IsNot Nothing Then
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(pErr).Throw()
        End If
    End Sub

    Private Sub AnswerForms()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If frm.GetType.Name = "MessageBoxForm" AndAlso frm.DialogResult = DialogResult.None Then
                Shown.Add(frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
                frm.DialogResult = If(Answers.Count > 0, Answers.Dequeue, DialogResult.No)
            ElseIf TypeOf frm Is frmINGcan AndAlso CancelPresses > 0 AndAlso Not CType(frm, frmINGcan).blCanFlg Then
                CancelPresses -= 1
                CType(frm, frmINGcan).btnCancel.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Clicks a link label as a user does.</summary>
    Friend Sub ClickLink(ByVal lnk As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(lnk, New Object() {New LinkLabelLinkClickedEventArgs(lnk.Links(0))})
    End Sub

    ''' <summary>Each row's title, URL and tick, as "title|URL|True".</summary>
    Friend Function Rows(ByVal frm As frmFav) As String()
        Return frm.lvFavList.Items.Cast(Of ListViewItem) _
            .Select(Function(i) i.SubItems(0).Text & "|" & i.SubItems(1).Text & "|" & i.Checked).ToArray
    End Function
End Module

''' <summary>
''' An HTTP server on 127.0.0.1 for link checks: /ok answers 200, /moved 302, /slow 200 after
''' three seconds, anything else 404.
''' </summary>
Friend Class LocalServer
    Implements IDisposable

    Private ReadOnly pvListener As New TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        pvListener.Start()
        Dim pThread As New Thread(AddressOf Serve) With {.IsBackground = True}
        pThread.Start()
    End Sub

    Public Function Url(ByVal pstrPath As String) As String
        Return "http://127.0.0.1:" & CType(pvListener.LocalEndpoint, IPEndPoint).Port & pstrPath
    End Function

    ''' <summary>A URL on a port of 127.0.0.1 where nothing listens.</summary>
    Public Shared Function ClosedUrl() As String
        Dim pListener As New TcpListener(IPAddress.Loopback, 0)
        pListener.Start()
        Dim pintPort As Integer = CType(pListener.LocalEndpoint, IPEndPoint).Port
        pListener.Stop()
        Return "http://127.0.0.1:" & pintPort & "/"
    End Function

    Private Sub Serve()
        Try
            Do
                Dim pClient As TcpClient = pvListener.AcceptTcpClient()
                Dim pThread As New Thread(Sub() Answer(pClient)) With {.IsBackground = True}
                pThread.Start()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Answer(ByVal pClient As TcpClient)
        Using pClient
            Dim pStream As NetworkStream = pClient.GetStream
            Dim pReader As New StreamReader(pStream)
            Dim pstrPath As String = pReader.ReadLine().Split(" "c)(1)
            Do While pReader.ReadLine() <> ""
            Loop
            Dim pstrStatus As String = "404 Not Found"
            Select Case pstrPath
                Case "/ok"
                    pstrStatus = "200 OK"
                Case "/moved"
                    pstrStatus = "302 Found" & vbCrLf & "Location: /ok"
                Case "/slow"
                    Thread.Sleep(3000)
                    pstrStatus = "200 OK"
            End Select
            Dim pBytes As Byte() = Text.Encoding.ASCII.GetBytes( _
                "HTTP/1.1 " & pstrStatus & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            pStream.Write(pBytes, 0, pBytes.Length)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pvListener.Stop()
    End Sub
End Class
