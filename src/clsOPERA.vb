''' <summary>
''' Reads one bookmark entry per call from a text file through ENTER_FILE_OPERA, with an oStructure
''' passed ByRef that carries both the entry and the file state between calls. A call with iOpenFlg
''' 0 opens the file, and later calls keep reading from the same reader, so the same
''' ENTER_FILE_OPERA object must be passed every time. A call ends when an entry has both a NAME
''' line and a URL line, or when the file runs out, which closes it and sets iEOFFlg to 1.
''' </summary>
Public Class clsOPERA

    Public Function Opera_BookMarkInfGet(ByRef obStructure As oStructure, ByVal oENTER_FILE As ENTER_FILE_OPERA) As Boolean
        'パラメータファイルにある情報を設定する
        Dim ReadData As String
        ' Starts True, so reaching the end of the file also returns True; only an open failure or
        ' an exception gives False.
        Dim functionReturnValue As Boolean

        functionReturnValue = True
        Try
            Dim iEOF As Integer
            Dim iKbnStartFlg As Integer
            Dim iNameOnFlg As Integer
            Dim iURLOnFlg As Integer
            iEOF = 0

            If obStructure.iOpenFlg = 0 Then
                If oENTER_FILE.FilOpen(ENTER_FILE_OPERA.FILE_MODE_READ) = False Then
                    functionReturnValue = False
                    Exit Try
                End If
            End If
            iKbnStartFlg = 0
            iNameOnFlg = 0
            iURLOnFlg = 0

            Do
                ReadData = ""

                ' A read failure is treated like the end of the file: the file is closed, iEOFFlg
                ' is set and the result stays True.
                If oENTER_FILE.FileRead(ReadData, iEOF) = False Then
                    oENTER_FILE.FilClose()
                    obStructure.iEOFFlg = 1
                    obStructure.iOpenFlg = 0
                    Exit Try
                End If
                If iEOF = 1 Then
                    oENTER_FILE.FilClose()
                    obStructure.iEOFFlg = 1
                    obStructure.iOpenFlg = 0
                    Exit Try
                End If

                Select Case ReadData.Trim()
                    Case "#URL"
                        obStructure.iKbn = 2
                        obStructure.sName = ""
                        obStructure.sURL = ""
                        obStructure.iEOFFlg = 0
                        iKbnStartFlg = 1
                        iNameOnFlg = 0
                        iURLOnFlg = 0
                    Case Else
                        If (ReadData.Trim.Length > 1) Then
                            ' A line whose second trimmed character is "#" ends the current entry,
                            ' so NAME and URL lines are ignored until the next "#URL".
                            If ReadData.Trim.Substring(1, 1) = "#" Then
                                obStructure.iKbn = 0
                                obStructure.sName = ""
                                obStructure.sURL = ""
                                obStructure.iEOFFlg = 0
                                iKbnStartFlg = 0
                                iNameOnFlg = 0
                                iURLOnFlg = 0
                            End If
                        End If

                End Select


                If iKbnStartFlg <> 0 Then
                    If ReadData.Trim <> "" AndAlso ReadData.Trim <> "#URL" Then
                        ' Checks the untrimmed line after one leading character, with the value
                        ' after one separator: for a tab then NAME=Home, Substring(6) gives Home.
                        ' A non-blank line shorter than five characters throws here, and the call
                        ' returns False.
                        If ReadData.Substring(1, 4) = "NAME" Then
                            obStructure.sName = ReadData.Substring(6)
                            iNameOnFlg = 1

                        End If
                        ' Mid is 1-based, so it tests the second to fourth characters; a tab then
                        ' URL=x gives x from Substring(5).
                        If Mid(ReadData, 2, 3) = "URL" Then
                            obStructure.sURL = ReadData.Substring(5)
                            iURLOnFlg = 1

                        End If
                        ' Returning here leaves the file open, so the next call continues with the
                        ' following entry.
                        If iNameOnFlg = 1 AndAlso iURLOnFlg = 1 Then
                            Exit Try
                        End If

                    End If
                End If

            Loop
        Catch ex As Exception
            functionReturnValue = False
            Exit Function
        Finally
            ' Runs on every exit, including Exit Try and the catch path, so iOpenFlg is 1 after a
            ' call that returns True. A first call that fails leaves it 0, so the next call opens
            ' the file again.
            If obStructure.iOpenFlg = 0 AndAlso functionReturnValue Then
                obStructure.iOpenFlg = 1
            End If
        End Try

        Return functionReturnValue
    End Function

    Public Structure oStructure
        Dim iKbn As Integer
        Dim sName As String
        Dim sURL As String
        Dim iLevel As Integer

        Dim iEOFFlg As Integer
        Dim iOpenFlg As Integer
    End Structure


End Class
