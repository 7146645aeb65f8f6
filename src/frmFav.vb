' Loads the bookmarks of the browser chosen by gBluzeNo into a two-column list of title and URL,
' so the user can check, test and import them. IE bookmarks come from .url files under the
' Favorites folder, Opera bookmarks from opera6.adr, and Firefox bookmarks from the bookmarks.html
' of the first profile in profiles.ini. Each loader gathers two-element string arrays in a
' SortedList keyed by a running integer, then passes every array to subAddListView in key order.
' Load must run subCHKfirst before subSetFav, because subAddListView reads gbFirst to decide
' whether new rows start checked. The link-check handlers poll a ThreadLinkChk result with
' DoEvents, and the import button writes the checked rows through clsHTMtempXmlBASE and reports
' the outcome in gblCHG.
Imports System.IO
Public Class frmFav
    ''' <summary>
    ''' Public result flag: btnGo sets it True only after at least one checked row was imported, and
    ''' btnCancel sets it False; otherwise it keeps its default of False.
    ''' </summary>
    Public gblCHG As Boolean
    ''' <summary>
    ''' True when no URL entry in gHTMxml has an intURLorder of 1; while it is True, every row added
    ''' to the list starts checked.
    ''' </summary>
    Private gbFirst As Boolean

    Private Sub frmFav_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Colors first, then gbFirst, then columns, then rows: subInitListView clears the list, so
        ' any rows added before it would be lost.
        subCHGcolor()
        subCHKfirst()
        subInitListView()
        subSetFav()
    End Sub

    ''' <summary>
    ''' Reads the checked state of the first selected row but takes no action on it.
    ''' </summary>
    Private Sub lvFavList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvFavList.SelectedIndexChanged
        With lvFavList
            If .SelectedItems.Count > 0 Then
                If .SelectedItems(0).Checked Then
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' Opens the URL of the first selected row through Process.Start, which hands it to the shell's
    ''' default handler; any exception is caught and dropped without a message.
    ''' </summary>
    Private Sub lnkKakunin_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKakunin.LinkClicked
        Dim strURL As String
        Try

            With lvFavList
                If .SelectedItems.Count > 0 Then
                    ' SubItems(1) is the URL column; SubItems(0) is the title, as laid out by
                    ' subAddListView.
                    strURL = .SelectedItems(0).SubItems(1).Text
                    System.Diagnostics.Process.Start(strURL)
                Else
                    MessageBox.Show(GclsMsg.GetMsg(Msg.NotSelect), _
                                           "未選択", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks every row.
    ''' </summary>
    Private Sub lnkAllTrue_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAllTrue.LinkClicked
        subCHKall(True)
    End Sub

    ''' <summary>
    ''' Unchecks every row.
    ''' </summary>
    Private Sub lnkAllFalse_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAllFalse.LinkClicked
        subCHKall(False)
    End Sub

    ''' <summary>
    ''' Closes the form without importing and reports that nothing changed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gblCHG = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' After a Yes answer, creates a new clsHTMtempXmlBASE for the current browser and adds every
    ''' checked row as title and URL, passing the same constants "TTL1" and "1" each time. If at
    ''' least one row was added, it calls subSetXMLtoStructTTL, sets gblCHG and closes the form;
    ''' otherwise it shows a message and the form stays open.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click
        Dim MsgRes As Integer
        Dim clsHTMtempXml As clsHTMtempXmlBASE
        Dim intCnt As Integer
        Dim intChkCnt As Integer

        Try

            ' MessageBox.Show returns a DialogResult, which is kept here as an Integer and
            ' compared with DialogResult.No.
            MsgRes = MessageBox.Show(GclsMsg.GetMsg(Msg.DoCheck), _
           "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If MsgRes = DialogResult.No Then
                Exit Sub
            End If

            clsHTMtempXml = New clsHTMtempXmlBASE
            Call clsHTMtempXml.InitialHTMxml(gBluzeNo)


            With lvFavList
                intChkCnt = 0
                For intCnt = 0 To .Items.Count - 1
                    If .Items(intCnt).Checked Then
                        intChkCnt += 1
                        Call clsHTMtempXml.ADDurl("TTL1", .Items(intCnt).SubItems(0).Text, .Items(intCnt).SubItems(1).Text, "1")
                    End If
                Next
            End With

            ' Example: five rows with two checked give intChkCnt = 2, so the import goes ahead;
            ' with no rows checked the count stays 0 and only the warning is shown.
            If intChkCnt > 0 Then
                Call subSetXMLtoStructTTL()
                gblCHG = True
                Me.Close()
            Else
                MessageBox.Show(GclsMsg.GetMsg(Msg.NotCheck), _
                       "取込", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If


        Catch ex As Exception
            ' Joins gErCd with "001", so the message text starts with the same "HO00-001" shown in
            ' the caption.
            MessageBox.Show(gErCd & "001" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
           "HO00-001", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    ''' <summary>
    ''' Tests every row, whether checked or not, one after another. Controls are disabled and the
    ''' frmINGcan progress form is shown; each URL is handed to ProcLinkChk and the handler waits
    ''' with DoEvents until pvintBack holds a result. A result of 0 colors the row blue. Any other
    ''' result colors it red, and also unchecks it when chkLinkOut is ticked.
    ''' </summary>
    Private Sub lnkAllLinkChk_LinkClicked(ByVal sender As System.Object, _
   ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAllLinkChk.LinkClicked
        Dim thrTEST As ThreadLinkChk
        Dim Index As Integer
        Dim MsgRes As Integer
        Dim strLinkChkURL As String
        Dim ifrmINGcan As frmINGcan

        ifrmINGcan = New frmINGcan
        Try

            subEnabledControl(False)

            ' Refresh paints the progress form at once, because the message loop only runs again
            ' inside DoEvents.
            ifrmINGcan.Show()
            ifrmINGcan.Refresh()

            thrTEST = New ThreadLinkChk

            ' Resets every row to black so that colors from an earlier run do not mix with the new
            ' results.
            With lvFavList
                For Index = 0 To .Items.Count - 1
                    .Items(Index).ForeColor = Color.Black
                Next
            End With
            With lvFavList
                For Index = 0 To .Items.Count - 1

                    ' Scrolls the row being tested into view so the user can follow progress.
                    .EnsureVisible(Index)
                    strLinkChkURL = .Items(Index).SubItems(1).Text
                    thrTEST.ProcLinkChk(strLinkChkURL)
' Polling point: DoEvents keeps the UI painting and lets the progress form set blCanFlg while the
' check runs.
Loop1:                      'チェック中の処理
                    Application.DoEvents()

                    ' On cancel, the user confirms: Yes aborts the running task and leaves the
                    ' loop, leaving the remaining rows black; No clears the flag and polling
                    ' continues.
                    If ifrmINGcan.blCanFlg Then
                        MsgRes = MessageBox.Show(GclsMsg.GetMsg(Msg.ConfingInit), _
                                           "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If MsgRes = DialogResult.Yes Then

                            MessageBox.Show(GclsMsg.GetMsg(Msg.CanInit), _
                                           "中止", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            thrTEST.TaskAbort()
                            Exit For
                        Else
                            ifrmINGcan.blCanFlg = False
                        End If
                    End If

                    ' -1 means no result yet, so control jumps back to the polling point until
                    ' another value appears.
                    If thrTEST.pvintBack = -1 Then
                        GoTo Loop1
                    End If

                    MsgRes = thrTEST.pvintBack
                    ' Resets the result to -1 before the next row; otherwise the next wait would
                    ' see the old result at once and skip waiting.
                    thrTEST.pvintBack = -1
                    ' The task is aborted after each result, before the next ProcLinkChk starts.
                    thrTEST.TaskAbort()
                    'リンクのチェック後の処理
                    Select Case MsgRes
                        ' 0 is the only value treated as a good link.
                        Case 0
                            .Items(Index).ForeColor = Color.Blue
                        Case Else
                            .Items(Index).ForeColor = Color.Red
                            If chkLinkOut.Checked Then
                                .Items(Index).Checked = False
                            End If
                    End Select
                Next
            End With
            ifrmINGcan.Close()
            ifrmINGcan.Dispose()
            ifrmINGcan = Nothing
            Me.Focus()

        Catch ex As Exception

        Finally
            ' Runs after normal completion, a cancel or an exception, so the controls are always
            ' enabled again.
            subEnabledControl(True)
        End Try
    End Sub

    ''' <summary>
    ''' Tests only the checked rows, with the same polling, cancel and coloring steps as
    ''' lnkAllLinkChk_LinkClicked. Each checked row is tested twice in a row, and the second result
    ''' sets its final color and checkbox.
    ''' </summary>
    Private Sub lnkLinkChk_LinkClicked(ByVal sender As System.Object, _
                       ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLinkChk.LinkClicked

        Dim MsgRes As Integer
        Dim strLinkChkURL As String
        Dim thrTEST As ThreadLinkChk
        Dim Index As Integer
        Dim ifrmINGcan As frmINGcan

        thrTEST = New ThreadLinkChk
        ifrmINGcan = New frmINGcan
        Try

            subEnabledControl(False)

            ifrmINGcan.Show()
            ifrmINGcan.Refresh()
            With lvFavList
                For Index = 0 To .Items.Count - 1
                    .Items(Index).ForeColor = Color.Black
                Next
            End With

            With lvFavList
                For Index = 0 To .Items.Count - 1

                    ' Unchecked rows are skipped and stay black after the reset above.
                    If .Items(Index).Checked Then
                        .EnsureVisible(Index)
                        strLinkChkURL = .Items(Index).SubItems(1).Text
                        thrTEST.ProcLinkChk(strLinkChkURL)
Loop1:                      'チェック中の処理
                        Application.DoEvents()
                        If ifrmINGcan.blCanFlg Then
                            MsgRes = MessageBox.Show(GclsMsg.GetMsg(Msg.ConfingInit), _
                                               "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If MsgRes = DialogResult.Yes Then

                                MessageBox.Show(GclsMsg.GetMsg(Msg.CanInit), _
                                               "中止", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                thrTEST.TaskAbort()
                                Exit For
                            Else
                                ifrmINGcan.blCanFlg = False
                            End If
                        End If

                        If thrTEST.pvintBack = -1 Then
                            GoTo Loop1
                        End If

                        MsgRes = thrTEST.pvintBack
                        thrTEST.pvintBack = -1
                        thrTEST.TaskAbort()
                        'リンクのチェック後の処理
                        Select Case MsgRes
                            Case 0
                                .Items(Index).ForeColor = Color.Blue
                            Case Else
                                .Items(Index).ForeColor = Color.Red
                                ' Unchecking the row here does not skip its second test, because
                                ' the If on Checked has already passed.
                                If chkLinkOut.Checked Then
                                    .Items(Index).Checked = False
                                End If
                        End Select

                        ' Second test of the same URL; its result overwrites the color set by the
                        ' first test.
                        .EnsureVisible(Index)
                        strLinkChkURL = .Items(Index).SubItems(1).Text
                        thrTEST.ProcLinkChk(strLinkChkURL)
Loop2:                      'チェック中の処理
                        Application.DoEvents()
                        If ifrmINGcan.blCanFlg Then
                            MsgRes = MessageBox.Show(GclsMsg.GetMsg(Msg.ConfingInit), _
                                               "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If MsgRes = DialogResult.Yes Then
                                MessageBox.Show(GclsMsg.GetMsg(Msg.CanInit), _
                                               "中止", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                thrTEST.TaskAbort()
                                ' A cancel during the second test also ends the whole loop.
                                Exit For
                            Else
                                ifrmINGcan.blCanFlg = False
                            End If
                        End If

                        If thrTEST.pvintBack = -1 Then
                            GoTo Loop2
                        End If

                        MsgRes = thrTEST.pvintBack
                        thrTEST.pvintBack = -1
                        thrTEST.TaskAbort()

                        'リンクのチェック後の処理
                        Select Case MsgRes
                            Case 0
                                .Items(Index).ForeColor = Color.Blue
                            Case Else
                                .Items(Index).ForeColor = Color.Red
                                If chkLinkOut.Checked Then
                                    .Items(Index).Checked = False
                                End If
                        End Select

                    End If
                Next
            End With

            ' Reached only when the loop ends normally or by a cancel; the Finally block then
            ' enables the controls again.
            ifrmINGcan.Close()
            ifrmINGcan.Dispose()
            ifrmINGcan = Nothing
            Me.Focus()
        Catch ex As Exception

        Finally
            subEnabledControl(True)
        End Try
    End Sub

    ''' <summary>
    ''' Clear removes both the rows and the column headers, so the columns are rebuilt each time.
    ''' Title (240 px) comes first and URL (400 px) second, matching the SubItems(0) and SubItems(1)
    ''' indexes used elsewhere.
    ''' </summary>
    Private Sub subInitListView()
        Try
            With lvFavList
                .Clear()

                'お気に入りの一覧表示
                ' ListView の表示スタイルを指定する
                .View = View.Details
                ' カラムヘッダーの作成
                .Columns.Add("タイトル", 240, HorizontalAlignment.Left)
                .Columns.Add("URL", 400, HorizontalAlignment.Left)

            End With


            GC.Collect()
        Catch ex As Exception
            MessageBox.Show(gErCd & "002" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
            "HO00-002", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Expects an array whose index 0 is the title and index 1 is the URL; a shorter array throws,
    ''' and the error is shown as HO00-003.
    ''' </summary>
    Private Sub subAddListView(ByVal pstrData() As String)
        Dim lngIndex As Integer

        Try

            With lvFavList


                ' Count taken before the add is the index of the new row, so Items(lngIndex)
                ' refers to the row just added; the same number is also passed as the image index.
                lngIndex = .Items.Count
                ' アイテムの追加
                .Items.Add(pstrData(0), lngIndex)     '画面項目への参照
                ' サブアイテムの追加
                .Items(lngIndex).SubItems.Add(pstrData(1))  '画面項目への参照
                ' Rows start checked only when subCHKfirst found no entry with order 1.
                If gbFirst Then
                    .Items(lngIndex).Checked = True
                End If


            End With

        Catch ex As Exception
            MessageBox.Show(gErCd & "003" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
            "HO00-003", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one loader by gBluzeNo; any other value leaves the list empty.
    ''' </summary>
    Private Sub subSetFav()
        Try
            Select Case gBluzeNo
                Case koBLUZE.IE
                    Call subIEfav()
                Case koBLUZE.OPERA
                    Call subOPERAfav()
                Case koBLUZE.FIREFOX
                    Call subFIREFOXfav()
            End Select
        Catch ex As Exception
            MessageBox.Show(gErCd & "004" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
          "HO00-004", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the Favorites folder and its subfolders. Because keys are 1, 2, 3 in the order they
    ''' were found, the list shows each folder's files before the contents of its subfolders, depth
    ''' first.
    ''' </summary>
    Private Sub subIEfav()

        Dim pSortList As SortedList
        Dim pDirectryEL As IDictionaryEnumerator
        Dim pFilePath As String
        Dim pintIndex As Integer ' インデックス番号
        Dim pstrDATA() As String

        Try
            pFilePath = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)

            pSortList = New SortedList
            pintIndex = 0
            ' The Boolean result is ignored, so entries gathered before a failure are still
            ' listed.
            Call fnGetFilesMostDeep(pFilePath, pSortList, pintIndex)

            pDirectryEL = pSortList.GetEnumerator

            ReDim pstrDATA(1)
            While pDirectryEL.MoveNext
                ' Value is typed Object and holds the String() stored by the walker; the
                ' assignment relies on late binding.
                pstrDATA = pDirectryEL.Value

                Call subAddListView(pstrDATA)

            End While

            pSortList = Nothing
            GC.Collect()
        Catch ex As Exception
            MessageBox.Show(gErCd & "IE" & "004" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
           "HO00-004", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Adds each .url file in the folder under the next counter value, with the file name minus its
    ''' extension as the title. The URL comes from a WScript.Shell shortcut object, and the function
    ''' then recurses into each subfolder. pintIndex is ByRef, so numbering carries across levels:
    ''' two files in the root get keys 1 and 2, and three files in a subfolder get 3 to 5.
    ''' </summary>
    Private Function fnGetFilesMostDeep(ByVal pstrRootPath As String, _
                                   ByVal pSortList As SortedList, _
                                   ByRef pintIndex As Integer) As Boolean
        Dim pstrSubDir As String
        Dim pstrPath As String
        Dim pstrFilename As String
        Dim pobjWshell As Object
        Dim pobjShortCutObj As Object
        Dim pstrDATA() As String

        Try
            fnGetFilesMostDeep = False
            'URL形式のファイル一覧を取得  
            For Each pstrPath In Directory.GetFiles(pstrRootPath, "*.url")
                ' The counter rises before every Add, which keeps SortedList keys unique; a
                ' duplicate key would throw.
                pintIndex += 1 ' インデックスを増やす

                ' ファイル名を取り除く
                pstrFilename = Path.GetFileName(pstrPath)
                Call File.GetAttributes(pstrPath)
                ' Replace is case-sensitive by default and removes the text anywhere in the name:
                ' "News.url" becomes "News", while a ".Url" ending is kept.
                pstrFilename = Replace(pstrFilename, ".url", "") 'URLの拡張子を取る 
                pstrFilename = Replace(pstrFilename, ".URL", "") 'URLの拡張子を取る 

                ReDim pstrDATA(1)

                pstrDATA(0) = pstrFilename
                ' ショートカットの取得
                pobjWshell = CreateObject("WScript.shell")

                ' CreateShortcut on a .url file returns an object whose TargetPath holds the link
                ' target; a new shell object is created for each file.
                pobjShortCutObj = pobjWshell.CreateShortcut(pstrPath)
                ' リンク先の取得
                pstrDATA(1) = pobjShortCutObj.TargetPath()

                pobjShortCutObj = Nothing
                pobjWshell = Nothing

                pSortList.Add(pintIndex, pstrDATA)
            Next

            ' 配下のディレクトリ
            For Each pstrSubDir In Directory.GetDirectories(pstrRootPath)
                'ネスト
                If fnGetFilesMostDeep(pstrSubDir, pSortList, pintIndex) = False Then
                    ' Returns the False set at the start, so a failure deep in the tree stops the
                    ' walk at every level above it.
                    Exit Function
                End If
            Next

            fnGetFilesMostDeep = True
        Catch ex As Exception
            MessageBox.Show(gErCd & "IE" & "005" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
          "HO00-005", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads opera6.adr from the fixed Opera profile path under the roaming application data
    ''' folder.
    ''' </summary>
    Private Sub subOPERAfav()

        Dim pSortList As SortedList
        Dim pDirectryEL As IDictionaryEnumerator
        Dim pFilePath As String
        Dim pintIndex As Integer ' インデックス番号
        Dim pstrDATA() As String

        Try
            pFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Opera\Opera\profile\opera6.adr"

            pSortList = New SortedList
            pintIndex = 0
            Call fnGetFilesMostDeepOpera(pFilePath, pSortList, pintIndex)

            pDirectryEL = pSortList.GetEnumerator

            ReDim pstrDATA(1)
            While pDirectryEL.MoveNext
                pstrDATA = pDirectryEL.Value

                Call subAddListView(pstrDATA)

            End While

            pSortList = Nothing
            GC.Collect()
        Catch ex As Exception
            MessageBox.Show(gErCd & "OP" & "004" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
           "HO00-004", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one entry per call from Opera_BookMarkInfGet into poFileObj, stopping when the call
    ''' returns False or sets iEOFFlg to 1. Only entries with a non-blank URL get a key.
    ''' </summary>
    Private Function fnGetFilesMostDeepOpera(ByVal pstrRootPath As String, _
                                   ByVal pSortList As SortedList, _
                                   ByRef pintIndex As Integer) As Boolean
        Dim pobjOpera As clsOPERA
        Dim poFileObj As clsOPERA.oStructure
        Dim poENTER As ENTER_FILE_OPERA
        Dim pstrDATA() As String

        Try
            fnGetFilesMostDeepOpera = False


            pobjOpera = New clsOPERA
            poENTER = New ENTER_FILE_OPERA(pstrRootPath)

            With poFileObj
                Do
                    If pobjOpera.Opera_BookMarkInfGet(poFileObj, poENTER) = False Then
                        Exit Do
                    End If
                    If poFileObj.iEOFFlg = 1 Then
                        Exit Do
                    End If

                    ReDim pstrDATA(1)
                    pstrDATA(0) = poFileObj.sName
                    pstrDATA(1) = poFileObj.sURL
                    ' Example: a URL of "  " trims to "" and is skipped without using a key, so
                    ' the keys stay contiguous.
                    If Not pstrDATA(1).Trim = "" Then
                        pintIndex += 1
                        pSortList.Add(pintIndex, pstrDATA)
                    End If
                Loop
            End With

            fnGetFilesMostDeepOpera = True
        Catch ex As Exception
            MessageBox.Show(gErCd & "OP" & "005" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
          "HO00-005", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' If no bookmarks.html is found, the method returns without a message and the list stays
    ''' empty.
    ''' </summary>
    Private Sub subFIREFOXfav()

        Dim pSortList As SortedList
        Dim pDirectryEL As IDictionaryEnumerator
        Dim pintIndex As Integer ' インデックス番号
        Dim pstrDATA() As String
        Dim pFilePath As String
        Dim pfilename As String

        Try
            pFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Mozilla\Firefox"
            pSortList = New SortedList
            pintIndex = 0
            pfilename = ""
            ' fnGetFilePath writes the full bookmarks path into pfilename only when it returns
            ' True.
            If fnGetFilePath(pFilePath, pfilename) = False Then
                Exit Sub
            End If

            Call fnGetFilesMostDeepFF(pfilename, pSortList, pintIndex)

            pDirectryEL = pSortList.GetEnumerator

            ReDim pstrDATA(1)
            While pDirectryEL.MoveNext
                pstrDATA = pDirectryEL.Value

                Call subAddListView(pstrDATA)

            End While

            pSortList = Nothing
            GC.Collect()
        Catch ex As Exception
            MessageBox.Show(gErCd & "FF" & "004" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
           "HO00-004", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Reads profiles.ini line by line until the first line containing "Path=", takes the rest of
    ''' that line as the profile folder, and checks for bookmarks.html there. Only the first
    ''' matching line is used. Example: "Path=Profiles/x" gives pstrPath\Profiles/x\bookmarks.html.
    ''' An exception is caught silently and the result stays False.
    ''' </summary>
    Private Function fnGetFilePath(ByVal pstrPath As String, _
                                   ByRef pstrBackPath As String) As Boolean
        Dim poFILE As ENTER_FILE
        Dim pintEOF As Integer
        Dim pstrline As String
        Dim pstrDir As String
        Dim pstrFile As String

        fnGetFilePath = False
        pintEOF = 0
        pstrline = Nothing
        pstrDir = ""
        pstrFile = ""
        Try
            poFILE = New ENTER_FILE(pstrPath & "\profiles.ini")

            If poFILE.FilOpen(ENTER_FILE.FILE_MODE_READ) Then

                Do
                    pstrline = ""
                    ' End of file or a read failure closes the file; with no Path= line, pstrDir
                    ' stays "" and the path becomes pstrPath\\bookmarks.html.
                    If poFILE.FileRead2(pstrline, pintEOF) = False Then
                        Call poFILE.FilClose()
                        Exit Do
                    ElseIf Not pstrline.IndexOf("Path=") < 0 Then
                        Call poFILE.FilClose()
                        pstrDir = pstrline.Replace("Path=", "")
                        Exit Do

                    End If
                Loop


                pstrFile = pstrPath & "\" & pstrDir & "\bookmarks.html"

                If System.IO.File.Exists(pstrFile) Then
                    pstrBackPath = pstrFile
                    fnGetFilePath = True
                End If


            End If
        Catch ex As Exception

        Finally

        End Try

    End Function

    ''' <summary>
    ''' Opens the bookmarks file through ENTER_FILE_UTF8 and leaves it to Firefox_BookMarkInfGet to
    ''' fill pSortList, including the choice of keys; pintIndex is passed in and not changed here.
    ''' </summary>
    Private Function fnGetFilesMostDeepFF(ByVal pstrRootPath As String, _
                                   ByVal pSortList As SortedList, _
                                   ByRef pintIndex As Integer) As Boolean
        Dim pobjFirefox As clsFIREFOX
        Dim poENTER As ENTER_FILE_UTF8

        Try
            fnGetFilesMostDeepFF = False

            pobjFirefox = New clsFIREFOX
            poENTER = New ENTER_FILE_UTF8(pstrRootPath)

            pobjFirefox.Firefox_BookMarkInfGet(poENTER, pSortList)
            fnGetFilesMostDeepFF = True
        Catch ex As Exception
            MessageBox.Show(gErCd & "FF" & "005" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
          "HO00-005", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' gbFirst is set True before the scan; any entry with intURLorder 1 makes it False. Exit For
    ''' leaves only the inner loop, but the flag stays False. If tURLinfo is Nothing, UBound throws,
    ''' HO00-006 is shown and gbFirst stays True.
    ''' </summary>
    Private Sub subCHKfirst()
        Dim intLSTcnt As Integer
        Dim intDATAcnt As Integer
        Try
            gbFirst = True
            For intLSTcnt = 0 To UBound(gHTMxml.tURLinfo)
                ' The bound comes from strURLTTL, so intURLorder must have at least as many
                ' elements as strURLTTL.
                For intDATAcnt = 0 To UBound(gHTMxml.tURLinfo(intLSTcnt).strURLTTL)
                    If gHTMxml.tURLinfo(intLSTcnt).intURLorder(intDATAcnt) = 1 Then
                        gbFirst = False
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            MessageBox.Show(gErCd & "006" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
         "HO00-006", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every row's checkbox to the given value; an empty list does nothing.
    ''' </summary>
    Private Sub subCHKall(ByVal pblCHK As Boolean)
        Dim Index As Integer
        Try
            With lvFavList
                For Index = 0 To .Items.Count - 1
                    .Items(Index).Checked = pblCHK
                Next
            End With
        Catch ex As Exception
            MessageBox.Show(gErCd & "007" & GclsMsg.GetMsg(Msg.Err) & ex.Message, _
         "HO00-007", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Turns every interactive control off or on, Cancel included, so that no other handler can
    ''' start through DoEvents while a link check runs.
    ''' </summary>
    Private Sub subEnabledControl(ByVal bEnale As Boolean)

        lnkKakunin.Enabled = bEnale
        lnkAllTrue.Enabled = bEnale
        lnkAllFalse.Enabled = bEnale
        lnkAllLinkChk.Enabled = bEnale
        lnkLinkChk.Enabled = bEnale
        chkLinkOut.Enabled = bEnale
        btnGo.Enabled = bEnale
        btnCancel.Enabled = bEnale ' ボタン[戻る]

    End Sub

    ''' <summary>
    ''' Sets the form and button colors by browser; any other gBluzeNo leaves both locals as
    ''' Color.Empty.
    ''' </summary>
    Private Sub subCHGcolor()
        Dim pFormColor As Color
        Dim pBtnColor As Color

        Select Case gBluzeNo

            Case koBLUZE.IE
                pFormColor = Color.LightSteelBlue
                pBtnColor = Color.LightBlue
            Case koBLUZE.OPERA
                pFormColor = Color.LightCoral
                pBtnColor = Color.LightPink
            Case koBLUZE.FIREFOX
                pFormColor = Color.DarkOrange
                pBtnColor = Color.Orange

        End Select
        Me.BackColor = pFormColor
        btnGo.BackColor = pBtnColor
        btnCancel.BackColor = pBtnColor
    End Sub


    ''' <summary>
    ''' Prefix for all error codes; the loader messages put a browser tag between the prefix and the
    ''' number, for example "HO00-IE004".
    ''' </summary>
    Private Const gErCd As String = "HO00-"

End Class
