Imports System.Text.RegularExpressions

''' <summary>
''' Reads a whole bookmark HTML file through ENTER_FILE_UTF8 and adds each anchor tag with a
''' non-blank href to the caller's SortedList. Firefox_BookMarkInfGet opens the file, reads all its
''' text and scans it with one regex. The Finally block closes the file whether the call succeeds or
''' fails. A failed open or read returns False and leaves psrList unchanged.
''' </summary>
Public Class clsFIREFOX

#Region "ブックマーク情報取得 関数"

    '*****************************************************************************
    '
    '機能: ブックマークHTMLからリンク情報を取得
    '
    '戻り値: True:正常 False:異常
    '*****************************************************************************
    Public Function Firefox_BookMarkInfGet( _
                              ByVal oENTER_FILE As ENTER_FILE_UTF8 _
                             , ByRef psrList As SortedList _
                             ) As Boolean

        Dim bc_i As Integer
        Dim bc_Rtn As Boolean
        Dim bc_Ent_Str As String
        Dim bc_Reg_Str As String
        Dim bc_Regex As Regex
        Dim matchResult As Match

        ' Group 1 takes the href value, either between double quotes or unquoted up to whitespace
        ' or >. Group 2 takes the text after the tag up to the next <. For example, <A
        ' HREF="a.html">Site</A> gives 1 = a.html and 2 = Site.
        bc_Reg_Str = "<a\s+[^>]*href\s*=\s*(?:""(?<1>[^""]*)""|(?<1>[^\s>]+))[^>]*>(?<2>[^<]*)"

        bc_Ent_Str = ""
        bc_i = 0
        bc_Rtn = False

        Try

            If oENTER_FILE.FilOpen(ENTER_FILE_UTF8.FILE_MODE_READ) = True Then

                bc_Ent_Str = ""
                If oENTER_FILE.FileReadAll(bc_Ent_Str) = False Then
                    oENTER_FILE.FilClose()
                Else

                    bc_Regex = New Regex(bc_Reg_Str, RegexOptions.IgnoreCase Or RegexOptions.Compiled)

                    'ファイルからhtmlを読み込み、すべての一致を列挙する。
                    matchResult = bc_Regex.Match(bc_Ent_Str)
                    Do While matchResult.Success

                        ' Each pass gets a new array because psrList keeps a reference to it.
                        Dim wrk_value(1) As String
                        wrk_value(0) = matchResult.Groups(2).Value
                        wrk_value(1) = matchResult.Groups(1).Value

                        'ブックマークあり
                        If wrk_value(1).Trim <> "" Then
                            bc_i += 1
                            ' Keys run 1, 2, 3 over kept entries only. Item (0) is the title and
                            ' item (1) is the address. A key already in psrList makes Add throw.
                            psrList.Add(bc_i, wrk_value)
                        End If

                        matchResult = matchResult.NextMatch()
                    Loop

                    ' This is reached only when every match has been scanned without an exception.
                    bc_Rtn = True

                End If

            End If

        Catch ex As Exception
            ' Entries added before the exception stay in psrList.
            bc_Rtn = False
        Finally
            oENTER_FILE.FilClose()
        End Try

        Return bc_Rtn

    End Function
#End Region

End Class
