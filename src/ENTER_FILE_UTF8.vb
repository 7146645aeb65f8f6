' Wraps one UTF-8 text file for reading by line, reading whole, or writing. FilOpen opens a reader
' or writer on FileName and must come first, the read and write functions use that stream, and
' FilClose releases it. Each operation returns False on failure instead of raising.
Option Strict On

Imports System.IO

#Region " File "
Public Class ENTER_FILE_UTF8
  Public Const FILE_MODE_READ As Int32 = 1
  Public Const FILE_MODE_WRITE As Int32 = 2

  Private g_FileName As String
  Private g_DirName As String
  Private StReader As StreamReader
  Private StWriter As StreamWriter

  Sub New()
    g_FileName = ""
  End Sub

  Sub New(ByVal sFile As String)
    g_FileName = sFile
  End Sub

  Function FilOpen(ByVal lMode As Int32) As Boolean

    ' Any mode other than 1 or 2 leaves both streams unset yet returns True.
    Select Case lMode
      Case FILE_MODE_READ
        Try
          StReader = New StreamReader(g_FileName, System.Text.Encoding.GetEncoding("UTF-8"))
        Catch ex As Exception
          Exit Function
        End Try
      Case FILE_MODE_WRITE
        Try
          StWriter = New StreamWriter(g_FileName, False, System.Text.Encoding.GetEncoding("UTF-8"))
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

  ''' <summary>ファイルを閉じる</summary>
  Sub FilClose()

    Try
      StReader.Close()
    Catch ex As Exception
    End Try
    Try
      StWriter.Close()
    Catch ex As Exception
    End Try

  End Sub

  ''' <summary>ファイルを読込</summary>
  Function FileRead(ByRef ReadData As String, ByRef iEOF As Integer) As Boolean

    Try
      ' iEOF starts at 0 on every call, so it reads 1 only when ReadLine has reached the end of
      ' the stream.
      iEOF = 0
      ReadData = StReader.ReadLine
      If ReadData Is Nothing Then
        ReadData = ""
        iEOF = 1
        Exit Function
      End If

    Catch ex As EndOfStreamException
      Exit Function
    Catch ex As IOException
      Exit Function
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

  Function FileReadAll(ByRef ReadData As String) As Boolean

    Try
      ' ReadToEnd returns everything from the current position, so after some FileRead calls only
      ' the remaining text comes back; an empty file gives an empty string and True.
      ReadData = StReader.ReadToEnd
      If ReadData <> "" AndAlso ReadData = Nothing Then
        ReadData = ""
        Exit Function
      End If

    Catch ex As EndOfStreamException
      Exit Function
    Catch ex As IOException
      Exit Function
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

  ''' <summary>ファイルの書込。元データに改行・復帰コードが入っている想定</summary>
  Function FileWrite(ByVal WriteData As String) As Boolean

    Try
      ' The writer was opened with append False, so lines written in this session replace the
      ' earlier file contents.
      StWriter.WriteLine(WriteData)
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

End Class
#End Region
