''' <summary>
''' Writes the favourites data: one XML file beside the program. Its root element records the
''' browser, and each category is an element holding one URL element per entry, with the title
''' and order as attributes and the address as text.
''' </summary>
Public Class clsHTMtempXmlBASE
    Public Shared ReadOnly XML_PATH As String = _
        IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HTMtemp.xml")

    Private pvXmlDoc As XmlDocument

    ''' <summary>Starts the file afresh for the browser pBluzeNo.</summary>
    Public Sub InitialHTMxml(ByVal pBluzeNo As koBLUZE)
        Dim pRoot As XmlElement

        pvXmlDoc = New XmlDocument
        pRoot = pvXmlDoc.CreateElement("HTMxml")
        pRoot.SetAttribute("BLUZE", pBluzeNo.ToString)
        pvXmlDoc.AppendChild(pRoot)
        pvXmlDoc.Save(XML_PATH)
    End Sub

    ''' <summary>
    ''' Adds one URL under the category element pstrTTL, made when first needed, and saves the file.
    ''' </summary>
    Public Sub ADDurl(ByVal pstrTTL As String, ByVal pstrURLTTL As String, _
                      ByVal pstrURL As String, ByVal pstrOrder As String)
        Dim pTTL As XmlElement
        Dim pURL As XmlElement

        pTTL = pvXmlDoc.DocumentElement.Item(pstrTTL)
        If pTTL Is Nothing Then
            pTTL = pvXmlDoc.DocumentElement.AppendChild(pvXmlDoc.CreateElement(pstrTTL))
        End If
        pURL = pvXmlDoc.CreateElement("URL")
        pURL.SetAttribute("TTL", pstrURLTTL)
        pURL.SetAttribute("ORDER", pstrOrder)
        pURL.InnerText = pstrURL
        pTTL.AppendChild(pURL)
        pvXmlDoc.Save(XML_PATH)
    End Sub

End Class
