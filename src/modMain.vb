''' <summary>
''' The program's globals, which frmFav reads, and its start.
''' </summary>
Public Module modMain
    Public GclsMsg As clsMsgData
    Public gBluzeNo As koBLUZE
    Public gHTMxml As HTMxml

    ''' <summary>The clsMsgData key of each message frmFav shows.</summary>
    Public Enum Msg
        Err = 0
        DoCheck = 1
        NotCheck = 2
        NotSelect = 12
        CanInit = 17
        ConfingInit = 18
    End Enum

    Public Enum koBLUZE
        IE
        OPERA
        FIREFOX
    End Enum

    ''' <summary>The favourites data as read by subSetXMLtoStructTTL.</summary>
    Public Structure HTMxml
        ''' <summary>One element per category, in file order.</summary>
        Dim tURLinfo() As URLinfo
    End Structure

    ''' <summary>One category's URLs, as parallel arrays.</summary>
    Public Structure URLinfo
        Dim strURLTTL() As String
        Dim strURL() As String
        Dim intURLorder() As Integer
    End Structure

    ''' <summary>
    ''' The first argument names the browser (IE, OPERA or FIREFOX); with none it is IE.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        GclsMsg = New clsMsgData
        GclsMsg.Init()
        gBluzeNo = koBLUZE.IE
        If args.Length > 0 Then
            gBluzeNo = [Enum].Parse(GetType(koBLUZE), args(0), True)
        End If
        Call subSetXMLtoStructTTL()
        Application.Run(New frmFav)
        GclsMsg.Final()
    End Sub

    ''' <summary>
    ''' Reads the favourites data into gHTMxml. With no file yet, tURLinfo is an empty array.
    ''' </summary>
    Public Sub subSetXMLtoStructTTL()
        Dim pXmlDoc As XmlDocument
        Dim pTTLs As XmlNodeList
        Dim pURLs As XmlNodeList
        Dim intLSTcnt As Integer
        Dim intDATAcnt As Integer

        gHTMxml.tURLinfo = New URLinfo() {}
        If Not IO.File.Exists(clsHTMtempXmlBASE.XML_PATH) Then
            Exit Sub
        End If

        pXmlDoc = New XmlDocument
        pXmlDoc.Load(clsHTMtempXmlBASE.XML_PATH)
        pTTLs = pXmlDoc.DocumentElement.ChildNodes
        ReDim gHTMxml.tURLinfo(pTTLs.Count - 1)
        For intLSTcnt = 0 To pTTLs.Count - 1
            pURLs = pTTLs(intLSTcnt).ChildNodes
            With gHTMxml.tURLinfo(intLSTcnt)
                ReDim .strURLTTL(pURLs.Count - 1)
                ReDim .strURL(pURLs.Count - 1)
                ReDim .intURLorder(pURLs.Count - 1)
                For intDATAcnt = 0 To pURLs.Count - 1
                    .strURLTTL(intDATAcnt) = pURLs(intDATAcnt).Attributes("TTL").Value
                    .strURL(intDATAcnt) = pURLs(intDATAcnt).InnerText
                    .intURLorder(intDATAcnt) = CInt(pURLs(intDATAcnt).Attributes("ORDER").Value)
                Next
            End With
        Next
    End Sub

End Module
