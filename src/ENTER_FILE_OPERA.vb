' Wraps one UTF-8 text file for reading or writing line by line, in the same open, read, write and
' close order as the Shift_JIS wrapper. FilOpen creates the reader or writer from FileName,
' FileRead and FileWrite use it, FilClose ends it, and failures come back as False instead of
' exceptions.
Option Strict On

Imports System.IO

#Region " File "
Public Class ENTER_FILE_OPERA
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

  ''' <summary>開く区分 1 ：読込，2 ：書込</summary>
  Function FilOpen(ByVal lMode As Int32) As Boolean

    Select Case lMode
      Case FILE_MODE_READ
        Try
          StReader = New StreamReader(g_FileName, System.Text.Encoding.GetEncoding("UTF-8"))
        Catch ex As Exception
          Exit Function
        End Try
      Case FILE_MODE_WRITE
        Try
          ' Opening for write with append False truncates an existing file to empty.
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

  Sub FilClose()

    ' Closing the stream that was not opened throws and is ignored, so one call closes whichever
    ' side is in use.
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
  ''' Reads one line. At the end of the stream it returns False with iEOF 1, and any exception from
  ''' ReadLine returns False.
  ''' </summary>
  Function FileRead(ByRef ReadData As String, ByRef iEOF As Integer) As Boolean

    Try
      ' Clearing iEOF first means that a False result with iEOF 0 always signals a read error and
      ' not the end of the file.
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

  Function FileWrite(ByVal WriteData As String) As Boolean

    Try
      StWriter.WriteLine(WriteData)
    Catch ex As Exception
      Exit Function
    End Try

    Return True

  End Function

End Class
#End Region
