' Wraps one Shift_JIS text file for reading or writing line by line. FilOpen creates a reader or
' writer for the path in FileName, FileRead, FileRead2 and FileWrite use that stream, and FilClose
' closes whatever was opened. Every operation reports failure by returning False rather than
' throwing, because each Exit Function leaves the Boolean result at its default False. FileName
' must be set before FilOpen, and a read or write before FilOpen fails and returns False.
Option Strict On

Public Class ENTER_FILE
  Public Const FILE_MODE_READ As Int32 = 1
  Public Const FILE_MODE_WRITE As Int32 = 2

  Private g_FileName As String
  Private g_DirName As String
  Private StReader As System.IO.StreamReader
  Private StWriter As System.IO.StreamWriter

  Sub New()
    g_FileName = ""
  End Sub

  Sub New(ByVal sFile As String)
    g_FileName = sFile
  End Sub

  ''' <summary>
  ''' ファイルを開く
  ''' </summary>
  ''' <param name="lMode">開く区分 1 ：読込，2 ：書込</param>
  ''' <returns>True：開けた，False：開けない</returns>
  ''' <remarks></remarks>
  Function FilOpen(ByVal lMode As Int32) As Boolean

    ' A mode other than 1 or 2 opens nothing and still returns True.
    Select Case lMode
      Case FILE_MODE_READ
        Try
          StReader = New System.IO.StreamReader(g_FileName, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
          Exit Function
        End Try
      Case FILE_MODE_WRITE
        Try
          ' The False argument makes the writer replace any existing file instead of appending to
          ' it.
          StWriter = New System.IO.StreamWriter(g_FileName, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Catch ex As Exception
          Exit Function
        End Try
    End Select

    Return True

  End Function

  Public Property FileName() As String

    Get
      Return g_FileName
    End Get

    Set(ByVal Value As String)
      g_FileName = Value
    End Set

  End Property


  ''' <summary>
  ''' ファイルを閉じる
  ''' </summary>
  ''' <remarks></remarks>
  Sub FilClose()

    ' Each Close has its own empty catch, so closing a stream that was never opened fails silently
    ' and the other stream still closes.
    Try
      StReader.Close()
    Catch ex As Exception
    End Try
    Try
      StWriter.Close()
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>
  ''' ファイルの読込
  ''' </summary>
  ''' <param name="ReadData">読込データ</param>
  ''' <returns>True：読めた，False：読めない</returns>
  ''' <remarks></remarks>
  Function FileRead(ByRef ReadData As String) As Boolean

    Try

      ReadData = StReader.ReadLine
      ' ReadLine gives Nothing at end of stream, and this returns False with an empty string, the
      ' same result as a read error.
      If ReadData Is Nothing Then
        ReadData = ""
        Exit Function
      End If

    Catch ex As System.IO.EndOfStreamException
      Exit Function
    Catch ex As System.IO.IOException
      Exit Function
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

    ''' <summary>
    ''' ファイルの読込
    ''' </summary>
    ''' <param name="ReadData">読込データ</param>
    ''' <param name="iEof">
    ''' 0 : EOFでない
    ''' 1 : EOF
    ''' </param>
    ''' <returns>True：読めた，False：読めない</returns>
    ''' <remarks></remarks>
    Function FileRead2(ByRef ReadData As String, ByRef iEof As Integer) As Boolean

        Try

            ReadData = StReader.ReadLine
            ' iEof is only ever set to 1 here, so the caller must reset it to 0 before each call
            ' to tell the end of the stream from a read error.
            If ReadData Is Nothing Then
                iEof = 1
                ReadData = ""
                Exit Function
            End If

        Catch ex As System.IO.EndOfStreamException
            Exit Function
        Catch ex As System.IO.IOException
            Exit Function
        Catch ex As Exception
            Exit Function
        End Try

        Return True

    End Function

  ''' <summary>
  ''' ファイルの書込
  ''' </summary>
  ''' <param name="WriteData">書き込むデータ</param>
  ''' <returns>True：書けた，False：書けない</returns>
  ''' <remarks>元データに改行・復帰コードが入っている想定</remarks>
  Function FileWrite(ByVal WriteData As String) As Boolean

    Try
      ' WriteLine appends the writer's line terminator after WriteData.
      StWriter.WriteLine(WriteData)
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

End Class
