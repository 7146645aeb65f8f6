''' <summary>The link check: ThreadLinkChk's answers, and frmFav's two checks and their cancel.</summary>
Public Class LinkChkTests

    ''' <summary>
    ''' This polls until pvintBack leaves -1 or 20 seconds pass. With TIMEOUT_MS at 5000, a timeout
    ''' still ends in time. A check that never ends returns -1 and fails the assert.
    ''' </summary>
    Private Shared Function Check(ByVal pstrURL As String) As Integer
        Dim pThread As New ThreadLinkChk
        pThread.ProcLinkChk(pstrURL)
        Dim pWatch As Stopwatch = Stopwatch.StartNew
        Do While pThread.pvintBack = -1 AndAlso pWatch.ElapsedMilliseconds < 20000
            Thread.Sleep(20)
        Loop
        Return pThread.pvintBack
    End Function

    <Fact>
    Public Sub ProcLinkChk_ZeroForSuccessOrRedirect_OneOtherwise()
        Using pServer As New LocalServer
            Assert.Equal(0, Check(pServer.Url("/ok")))
            ' A 302 counts as an answer: AllowAutoRedirect is False and the status is below 400,
            ' so no exception is thrown.
            Assert.Equal(0, Check(pServer.Url("/moved")))
            ' A 404 throws a WebException inside subLinkChk, so pintBack keeps its 1.
            Assert.Equal(1, Check(pServer.Url("/missing")))
            ' A closed port refuses the connection, which also ends at 1.
            Assert.Equal(1, Check(LocalServer.ClosedUrl))
            ' WebRequest.Create fails on a scheme it does not support, and that failure is caught
            ' like the others.
            Assert.Equal(1, Check("javascript:void(0)"))
        End Using
    End Sub

    ''' <summary>
    ''' Each row as its text colour's name and its tick, such as "Blue|True".
    ''' </summary>
    Private Shared Function Colours(ByVal frm As frmFav) As String()
        Return frm.lvFavList.Items.Cast(Of ListViewItem).Select(Function(i) i.ForeColor.Name & "|" & i.Checked).ToArray
    End Function

    <Fact>
    Public Sub CheckAll_ColoursEachRow_AndUnticksBrokenOnesWhenAsked()
        Using pServer As New LocalServer
            WriteFirefoxLinks(NewUser(), {"ok", pServer.Url("/ok")}, {"gone", pServer.Url("/missing")}, {"closed", LocalServer.ClosedUrl})

            RunMain(Sub(frm)
                        ' With chkLinkOut ticked, rows found broken are also unticked.
                        frm.chkLinkOut.Checked = True
                        ClickLink(frm.lnkAllLinkChk)
                        ' A good row turns Blue and stays ticked. Both broken rows turn Red and
                        ' lose their ticks.
                        Assert.Equal({"Blue|True", "Red|False", "Red|False"}, Colours(frm))
                        Assert.True(frm.btnGo.Enabled)
                        ' After the check, btnGo works again and frmINGcan is gone.
                        Assert.False(Application.OpenForms.OfType(Of frmINGcan).Any)
                    End Sub, "FIREFOX")
        End Using
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub CheckTicked_ChecksOnlyTickedRows()
        Using pServer As New LocalServer
            WriteFirefoxLinks(NewUser(), {"ok", pServer.Url("/ok")}, {"gone", pServer.Url("/missing")}, {"closed", LocalServer.ClosedUrl})

            RunMain(Sub(frm)
                        ' The unticked row is left out of the check, so it stays Black.
                        frm.lvFavList.Items(1).Checked = False
                        ClickLink(frm.lnkLinkChk)
                        ' The closed row is Red but still ticked, because chkLinkOut was not
                        ' ticked.
                        Assert.Equal({"Blue|True", "Black|False", "Red|True"}, Colours(frm))
                    End Sub, "FIREFOX")
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_AsksFirst_NoGoesOn_YesStops()
        Using pServer As New LocalServer
            WriteFirefoxLinks(NewUser(), {"slow", pServer.Url("/slow")}, {"ok", pServer.Url("/ok")})
            ' The /slow path takes three seconds, which leaves time for two presses. AnswerForms
            ' presses again only after frmFav clears blCanFlg following the No.
            CancelPresses = 2
            Answers.Enqueue(DialogResult.No)
            Answers.Enqueue(DialogResult.Yes)
            ' This answers the notice that the check was cancelled.
            Answers.Enqueue(DialogResult.OK)

            RunMain(Sub(frm)
                        ClickLink(frm.lnkAllLinkChk)
                        ' The Yes stops the check before any row is coloured, so both rows stay
                        ' Black and ticked.
                        Assert.Equal({"Black|True", "Black|True"}, Colours(frm))
                    End Sub, "FIREFOX")
        End Using
        Assert.Equal({"リンク切チェックをキャンセルしますか？", "リンク切チェックをキャンセルしますか？", _
                      "リンク切チェックをキャンセルしました"}, Shown)
    End Sub

End Class
