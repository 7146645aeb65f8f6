''' <summary>frmFav's list, started through Sub Main for each browser.</summary>
Public Class FavListTests

    <Fact>
    Public Sub Firefox_ListsEachLinkInFileOrder_TickedInFirefoxColours()
        Dim pstrUser As String = NewUser()
        ' Three anchors become two rows, so the anchor with a NAME and no HREF is left out. The
        ' ADD_DATE attribute and the non-ASCII title do not change the row's title or URL.
        WriteFirefox(pstrUser, "<A HREF=""http://b.example/"" ADD_DATE=""1"">Bee</A>", _
                     "<A NAME=""top"">no link</A>", "<A HREF=""http://a.example/"">エー</A>")

        ' Every row starts ticked here because NewUser removed the favourites data, so no stored
        ' URL has ORDER 1.
        RunMain(Sub(frm)
                    ' Firefox gives the form and btnGo their own colours, which tell the browser
                    ' runs apart on screen.
                    Assert.Equal(Color.DarkOrange, frm.BackColor)
                    Assert.Equal(Color.Orange, frm.btnGo.BackColor)
                    Assert.Equal({"Bee|http://b.example/|True", "エー|http://a.example/|True"}, Rows(frm))
                End Sub, "FIREFOX")
    End Sub

    <Fact>
    Public Sub Firefox_WithoutPathLine_ReadsBookmarksBesideProfilesIni()
        Dim pstrUser As String = NewUser()
        Dim pstrFF As String = Path.Combine(pstrUser, "Mozilla", "Firefox")
        Directory.CreateDirectory(pstrFF)
        ' This profiles.ini has only a [General] section, so no profile section or Path line leads
        ' to a profile folder.
        File.WriteAllText(Path.Combine(pstrFF, "profiles.ini"), "[General]" & vbLf & "StartWithLastProfile=1" & vbLf)
        ' The bookmark file sits in the Firefox folder itself, and this anchor has no surrounding
        ' DL list.
        File.WriteAllText(Path.Combine(pstrFF, "bookmarks.html"), "<DT><A HREF=""http://c.example/"">Sea</A>")

        RunMain(Sub(frm) Assert.Equal({"Sea|http://c.example/|True"}, Rows(frm)), "FIREFOX")
    End Sub

    <Fact>
    Public Sub Opera_ListsEachUrlEntry_SkipsBlankUrls()
        Dim pstrUser As String = NewUser()
        Dim pstrDir As String = Path.Combine(pstrUser, "Opera", "Opera", "profile")
        Directory.CreateDirectory(pstrDir)
        ' With no file yet the reader fails, and its next call opens the file once it is there.
        Dim pstrFile As String = Path.Combine(pstrDir, "opera6.adr")
        ' The reader object is made before its file exists, and the same object is used again once
        ' the file is written.
        Dim pOpera As New clsOPERA
        Dim pEntry As New clsOPERA.oStructure
        Dim pEnter As New ENTER_FILE_OPERA(pstrFile)
        ' With no file yet, the first call returns False instead of throwing.
        Assert.False(pOpera.Opera_BookMarkInfGet(pEntry, pEnter))
        ' The hotlist holds a folder entry, a "-" separator, two URL entries with addresses, and
        ' entry 3 whose URL= is empty. Entry 4 carries an extra CREATED field after its URL.
        File.WriteAllText(pstrFile, String.Join(vbLf, _
            "Opera Hotlist version 2.0", "", "#FOLDER", vbTab & "ID=1", vbTab & "NAME=Trash", "", "-", "", _
            "#URL", vbTab & "ID=2", vbTab & "NAME=Opera", vbTab & "URL=http://o.example/", "", _
            "#URL", vbTab & "ID=3", vbTab & "NAME=Blank", vbTab & "URL=", "", _
            "#URL", vbTab & "ID=4", vbTab & "NAME=日本", vbTab & "URL=http://j.example/", vbTab & "CREATED=1", ""))
        ' The first call after the file appears skips the folder and returns the first #URL entry.
        Assert.True(pOpera.Opera_BookMarkInfGet(pEntry, pEnter))
        Assert.Equal("http://o.example/", pEntry.sURL)
        ' This releases the reader's handle on opera6.adr before Sub Main opens the same file.
        pEnter.FilClose()

        RunMain(Sub(frm)
                    Assert.Equal(Color.LightCoral, frm.BackColor)
                    ' Entry 3 is missing from the rows because its URL is blank. Entry 4's extra
                    ' field does not stop it being listed.
                    Assert.Equal({"Opera|http://o.example/|True", "日本|http://j.example/|True"}, Rows(frm))
                End Sub, "OPERA")
    End Sub

    <Fact>
    Public Sub IE_IsTheDefault_AndItsWalkReadsEveryShortcutFolderBeforeSubfolders()
        ' The new user folder itself is the root of the walk, not a favourites folder inside it.
        Dim pstrDir As String = NewUser()
        Directory.CreateDirectory(Path.Combine(pstrDir, "sub"))
        File.WriteAllText(Path.Combine(pstrDir, "one.url"), "[InternetShortcut]" & vbCrLf & "URL=http://1.example/" & vbCrLf)
        ' The URL is taken only from the [InternetShortcut] section, so the BASEURL line under
        ' [DEFAULT] has no effect.
        File.WriteAllText(Path.Combine(pstrDir, "two.url"), "[DEFAULT]" & vbCrLf & "BASEURL=http://x.example/" & vbCrLf & _
                          "[InternetShortcut]" & vbCrLf & "URL=http://2.example/" & vbCrLf)
        File.WriteAllText(Path.Combine(pstrDir, "sub", "three.url"), "[InternetShortcut]" & vbCrLf & "URL=http://3.example/" & vbCrLf)
        ' A file without the .url extension gets no key, which is why only 1, 2 and 3 appear
        ' below.
        File.WriteAllText(Path.Combine(pstrDir, "note.txt"), "not a shortcut")

        RunMain(Sub(frm)
                    Dim pList As New SortedList
                    Assert.Equal(Color.LightSteelBlue, frm.BackColor)
                    ' The private walk is called by reflection with the root, the list to fill and
                    ' a counter of 0. Numbering from that counter gives the keys 1, 2 and 3.
                    Assert.True(GetType(frmFav).GetMethod("fnGetFilesMostDeep", BindingFlags.NonPublic Or BindingFlags.Instance) _
                                .Invoke(frm, New Object() {pstrDir, pList, 0}))
                    Assert.Equal({1, 2, 3}, pList.Keys.Cast(Of Integer))
                    ' The root's own files come first, in the order the folder lists them.
                    Assert.Equal({"one|http://1.example/", "two|http://2.example/"}, _
                                 {pList(1), pList(2)}.Select(Function(d) d(0) & "|" & d(1)).OrderBy(Function(x) x))
                    ' Each entry is a pair of the file name without ".url" and the target URL. The
                    ' subfolder's file takes the next number after the root's files.
                    Assert.Equal({"three", "http://3.example/"}, pList(3))
                End Sub)
    End Sub

    <Fact>
    Public Sub TickAll_AndUntickAll()
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"}, {"B", "http://b.example/"})

        RunMain(Sub(frm)
                    ' One row is unticked first, so "tick all" has a row to change.
                    frm.lvFavList.Items(0).Checked = False
                    ClickLink(frm.lnkAllTrue)
                    Assert.All(frm.lvFavList.Items.Cast(Of ListViewItem), Sub(i) Assert.True(i.Checked))
                    ClickLink(frm.lnkAllFalse)
                    Assert.All(frm.lvFavList.Items.Cast(Of ListViewItem), Sub(i) Assert.False(i.Checked))
                End Sub, "FIREFOX")
    End Sub

    <Fact>
    Public Sub OpenUrl_WithNoRowSelected_ShowsMessage12()
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"})

        ' No row is selected when the link is clicked. The message shown is the clsMsgData text
        ' for key 12, Msg.NotSelect.
        RunMain(Sub(frm) ClickLink(frm.lnkKakunin), "FIREFOX")

        Assert.Equal({"一覧が選択されていません"}, Shown)
    End Sub

    <Fact>
    Public Sub Back_ClosesWithoutStoring()
        Dim pfrm As frmFav = Nothing
        WriteFirefoxLinks(NewUser(), {"A", "http://a.example/"})

        RunMain(Sub(frm)
                    pfrm = frm
                    ' btnCancel closes the form without storing anything. No confirmation is
                    ' asked, so Shown stays empty.
                    frm.btnCancel.PerformClick()
                End Sub, "FIREFOX")

        Assert.True(pfrm.IsDisposed)
        Assert.False(pfrm.gblCHG)
        Assert.False(File.Exists(clsHTMtempXmlBASE.XML_PATH))
        Assert.Empty(Shown)
    End Sub

End Class
