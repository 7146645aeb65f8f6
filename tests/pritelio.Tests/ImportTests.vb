''' <summary>btnGo's import into the favourites data, and the first-import rule that reads it.</summary>
Public Class ImportTests

    <Fact>
    Public Sub Import_StoresTickedRows_AndTheNextStartListsThemUnticked()
        Dim pfrm As frmFav = Nothing
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"}, {"B", "http://b.example/"}, {"C", "http://c.example/"})
        ' This answers the one confirmation that btnGo shows before it stores anything.
        Answers.Enqueue(DialogResult.Yes)

        RunMain(Sub(frm)
                    pfrm = frm
                    ' Row B is unticked, so only A and C are stored.
                    frm.lvFavList.Items(1).Checked = False
                    frm.btnGo.PerformClick()
                End Sub, "FIREFOX")

        Assert.Equal({"お気に入り取込を開始します。よろしいですか？"}, Shown)
        Assert.True(pfrm.IsDisposed)
        Assert.True(pfrm.gblCHG)
        Dim pXml As New XmlDocument
        pXml.Load(clsHTMtempXmlBASE.XML_PATH)
        ' The BLUZE attribute comes from the browser argument that was given to Sub Main.
        Assert.Equal("FIREFOX", pXml.DocumentElement.GetAttribute("BLUZE"))
        ' The ticked rows go under category TTL1 with ORDER 1, in list order.
        Assert.Equal({"A|http://a.example/|1", "C|http://c.example/|1"}, _
                     pXml.SelectNodes("/*/TTL1/URL").Cast(Of XmlElement) _
                         .Select(Function(u) u.GetAttribute("TTL") & "|" & u.InnerText & "|" & u.GetAttribute("ORDER")))
        ' Main reads gHTMxml only before the form opens. The import therefore reads the file back
        ' on its own before it closes the form.
        Assert.Equal({"A", "C"}, gHTMxml.tURLinfo(0).strURLTTL)

        ' Every row now starts unticked, because a stored URL has ORDER 1.
        RunMain(Sub(frm) Assert.Equal({"A|http://a.example/|False", "B|http://b.example/|False", "C|http://c.example/|False"}, Rows(frm)), "FIREFOX")
    End Sub

    <Fact>
    Public Sub Import_AnsweredNo_OrWithNothingTicked_StoresNothing()
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"})
        ' The first press is answered No. The second press's confirmation is answered Yes.
        Answers.Enqueue(DialogResult.No)
        Answers.Enqueue(DialogResult.Yes)

        RunMain(Sub(frm)
                    frm.btnGo.PerformClick()
                    ' Answering No leaves the file unwritten.
                    Assert.False(File.Exists(clsHTMtempXmlBASE.XML_PATH))
                    ClickLink(frm.lnkAllFalse)
                    ' With nothing ticked, the Yes still starts the file afresh. Then the "nothing
                    ' selected" message appears and the form stays open.
                    frm.btnGo.PerformClick()
                    Assert.False(frm.IsDisposed)
                    Assert.False(frm.gblCHG)
                End Sub, "FIREFOX")

        Assert.Equal("１件も選択されていません", Shown.Last)
        ' Three messages in all: two confirmations and the "nothing selected" message.
        Assert.Equal(3, Shown.Count)
        Dim pXml As New XmlDocument
        pXml.Load(clsHTMtempXmlBASE.XML_PATH)
        ' The file exists but has no URL elements, because InitialHTMxml ran and ADDurl did not.
        Assert.Empty(pXml.SelectNodes("//URL"))
    End Sub

    <Fact>
    Public Sub RowsStartTicked_WhenNoStoredUrlHasOrder1()
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"})
        Dim pXml As New clsHTMtempXmlBASE
        pXml.InitialHTMxml(koBLUZE.FIREFOX)
        ' The seeded URLs have ORDER 2 and 3 only, so neither counts as a stored first import.
        pXml.ADDurl("TTL1", "Z", "http://z.example/", "2")
        pXml.ADDurl("TTL2", "Y", "http://y.example/", "3")

        RunMain(Sub(frm) Assert.Equal({"A|http://a.example/|True"}, Rows(frm)), "FIREFOX")
        ' Each category element becomes one tURLinfo entry, giving 2 here.
        Assert.Equal(2, gHTMxml.tURLinfo.Length)
    End Sub

End Class
