''' <summary>The registration code check, the text file classes and the fixed messages.</summary>
Public Class LibTests

    <Fact>
    Public Sub CHKps_AcceptsACodeOfEitherListExactlyAsWritten()
        Dim pEnter As New clsEnter
        ' One code from each of the two accepted lists.
        Assert.True(pEnter.CHKps("FJIZX6SQ0UGR906F4PYH"))
        Assert.True(pEnter.CHKps("YTA50IX9JVVG5RX1W65R"))
        ' The match is exact: a change of case or a trailing space is rejected, and so is Nothing.
        Assert.False(pEnter.CHKps("fjizx6sq0ugr906f4pyh"))
        Assert.False(pEnter.CHKps("FJIZX6SQ0UGR906F4PYH "))
        Assert.False(pEnter.CHKps(Nothing))
    End Sub

    <Fact>
    Public Sub EnterFile_WritesShiftJis_AndReadsItBackToTheEnd()
        Dim pstrFile As String = Path.GetTempFileName
        Dim pFile As New ENTER_FILE(pstrFile)
        Dim pstrLine As String = Nothing
        Dim pintEof As Integer = 0

        Assert.True(pFile.FilOpen(ENTER_FILE.FILE_MODE_WRITE))
        Assert.True(pFile.FileWrite("お気に入り"))
        ' An empty line is written between the two texts. It must be read back as a line of its
        ' own.
        Assert.True(pFile.FileWrite(""))
        Assert.True(pFile.FileWrite("end"))
        pFile.FilClose()
        ' The raw leading bytes are compared because a read back would pass with any encoding that
        ' the writer and reader share.
        Assert.Equal({&H82, &HA8, &H8B, &H43}, File.ReadAllBytes(pstrFile).Take(4).Select(Function(b) CInt(b)))

        Assert.True(pFile.FilOpen(ENTER_FILE.FILE_MODE_READ))
        ' FileRead2 reads the same lines as FileRead and also reports the end through pintEof.
        Assert.True(pFile.FileRead2(pstrLine, pintEof))
        Assert.Equal("お気に入り", pstrLine)
        ' A blank line is a line read, not the end of the file.
        Assert.True(pFile.FileRead(pstrLine))
        Assert.Equal("", pstrLine)
        Assert.True(pFile.FileRead(pstrLine))
        Assert.Equal("end", pstrLine)
        ' At the end of the file both readers return False. Only FileRead2 sets pintEof to 1.
        Assert.False(pFile.FileRead(pstrLine))
        Assert.False(pFile.FileRead2(pstrLine, pintEof))
        Assert.Equal(1, pintEof)
        pFile.FilClose()
    End Sub

    <Fact>
    Public Sub Utf8Files_ReadLineByLineToTheEnd_OrAllAtOnce()
        Dim pstrFile As String = Path.GetTempFileName
        ' Both classes are opened on one file, so the UTF-8 reader shows what encoding the Opera
        ' class writes.
        Dim pOpera As New ENTER_FILE_OPERA(pstrFile)
        Dim pUtf8 As New ENTER_FILE_UTF8(pstrFile)
        Dim pstrLine As String = Nothing
        Dim pintEof As Integer = 0

        Assert.True(pOpera.FilOpen(ENTER_FILE_OPERA.FILE_MODE_WRITE))
        pOpera.FileWrite("日本")
        pOpera.FilClose()

        Assert.True(pOpera.FilOpen(ENTER_FILE_OPERA.FILE_MODE_READ))
        Assert.True(pOpera.FileRead(pstrLine, pintEof))
        Assert.Equal("日本", pstrLine)
        ' Past the last line the read returns False and sets the end flag to 1.
        Assert.False(pOpera.FileRead(pstrLine, pintEof))
        Assert.Equal(1, pintEof)
        pOpera.FilClose()

        ' The flag is reset so that the 1 checked below can come only from pUtf8.
        pintEof = 0
        Assert.True(pUtf8.FilOpen(ENTER_FILE_UTF8.FILE_MODE_READ))
        Assert.True(pUtf8.FileRead(pstrLine, pintEof))
        Assert.False(pUtf8.FileRead(pstrLine, pintEof))
        Assert.Equal(1, pintEof)
        pUtf8.FilClose()

        Assert.True(pUtf8.FilOpen(ENTER_FILE_UTF8.FILE_MODE_READ))
        Assert.True(pUtf8.FileReadAll(pstrLine))
        ' FileReadAll returns the whole file. The trailing Environment.NewLine shows that
        ' FileWrite ends each line with it.
        Assert.Equal("日本" & Environment.NewLine, pstrLine)
        pUtf8.FilClose()
    End Sub

    <Fact>
    Public Sub MsgData_GivesEachKeyFrom0To23_UntilFinal()
        Dim pMsg As New clsMsgData
        pMsg.Init()
        ' Keys 0 to 23 all have text, so every Msg value up to ConfingInit (18) has a message.
        Assert.All(Enumerable.Range(0, 24), Sub(i) Assert.NotEmpty(pMsg.GetMsg(i)))
        Assert.Equal("リンク切チェックをキャンセルしますか？", pMsg.GetMsg(18))
        ' Key 24 is past the table and throws.
        Assert.ThrowsAny(Of Exception)(Function() pMsg.GetMsg(24))
        pMsg.Final()
        ' After Final, even key 0 throws, so Init must come before any GetMsg.
        Assert.ThrowsAny(Of Exception)(Function() pMsg.GetMsg(0))
    End Sub

End Class
