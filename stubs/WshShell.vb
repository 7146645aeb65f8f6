' Stand-in for Windows Script Host's WScript.Shell (COM), which cannot be had off Windows.
' CreateObject("WScript.shell") makes this class through its ProgId. It holds only what
' fnGetFilesMostDeep calls: CreateShortcut(path).TargetPath, read from the .url file itself.
<System.Runtime.InteropServices.ProgId("WScript.Shell")> _
Public Class WshShell
    Public Function CreateShortcut(ByVal pstrPath As String) As WshUrlShortcut
        Return New WshUrlShortcut(pstrPath)
    End Function
End Class

Public Class WshUrlShortcut
    Private pvstrPath As String

    Public Sub New(ByVal pstrPath As String)
        pvstrPath = pstrPath
    End Sub

    ''' <summary>The URL= value of the file's [InternetShortcut] section; "" when it has none.</summary>
    Public ReadOnly Property TargetPath() As String
        Get
            Dim blSection As Boolean = False
            For Each pstrLine As String In IO.File.ReadAllLines(pvstrPath)
                If pstrLine.StartsWith("[") Then
                    blSection = (pstrLine.Trim = "[InternetShortcut]")
                ElseIf blSection AndAlso pstrLine.StartsWith("URL=") Then
                    Return pstrLine.Substring(4)
                End If
            Next
            Return ""
        End Get
    End Property
End Class
