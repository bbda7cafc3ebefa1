Imports System.Xml

''' <summary>
''' Reads and writes single elements of TShedConfig.xml in the application folder. Every call loads
''' the whole file, and setters save it back.
''' </summary>
Public Class TShedXML

#Region "Public Methods"
    ''' <summary>
    ''' Passing a form name this method will return the form text of each main control on the form. If there is no 
    ''' value found the default value which is passed into this method will be returned.
    ''' </summary>
    ''' <param name="FormName">Pass the FormName - this can be found on the top of the form</param>
    ''' <param name="Default">Pass the Default Value</param>
    ''' <returns>String containing buttontext, menu text, etc.</returns>
    ''' <remarks></remarks>
    Public Function GetXMLFormTextValue(ByVal FormName As String, ByVal [Default] As String) As String
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            ' FormName is spliced into the XPath, so it must be a valid element name. A name
            ' containing "/" selects a deeper node.
            strXML = "/TShed/Forms-Config/" & FormName & "/FormText"
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            ' If the element is absent, SelectSingleNode returns Nothing and strdata stays
            ' Nothing, so the default is returned.
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If strdata Is Nothing Then
                strdata = [Default]
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetTShedXMLFormTextValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

        Return strdata
    End Function

    ''' <summary>
    ''' Passing a ConfigName - the method will return the Config Value which is passed into this method will be returned.
    ''' </summary>
    ''' <param name="ConfigName">Pass the ConfigName.</param>
    ''' <param name="Default">Pass the Default Value</param>
    ''' <returns>String containing buttontext, menu text, etc.</returns>
    ''' <remarks></remarks>
    Public Function GetXMLTShedConfigValue(ByVal ConfigName As String, ByVal [Default] As String) As String
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            ' Reads directly under TShed-Config. An absent element gives the default.
            strXML = "/TShed/TShed-Config/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If strdata Is Nothing Then
                strdata = [Default]
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetTShedXMLFormTextValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

        Return strdata
    End Function

    ''' <summary>
    ''' Method that will update the XML File with a new value based on config 
    ''' </summary>
    ''' <param name="ConfigName">Config   Name which you want to change.</param>
    ''' <param name="NewValue">The new value to be placed in the XML file.</param>
    ''' <remarks></remarks>
    Public Sub SetXMLTShedConfigValue(ByVal ConfigName As String, ByVal NewValue As String)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/TShed-Config/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            ' Only existing elements are updated. An absent element throws, and nothing is
            ' created.
            xmlNode.InnerText = NewValue
            ' Saves the whole document. Concurrent setters are not serialised, so the last save
            ' wins.
            xmlDoc.Save(Application.StartupPath & "\TShedConfig.xml")
        Catch ex As Exception
            Throw New Exception(ex.Message + " - SetXMLTShedConfigValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Passing a ConfigName - the method will return the Config Value which is passed into this method will be returned.
    ''' </summary>
    ''' <param name="ConfigName">Pass the ConfigName.</param>
    ''' <param name="Default">Pass the Default Value</param>
    ''' <returns>String containing buttontext, menu text, etc.</returns>
    ''' <remarks></remarks>
    Public Function GetXMLFrmQuencInTShedConfigValue(ByVal ConfigName As String, ByVal [Default] As String) As String
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            ' Same lookup as GetXMLTShedConfigValue, but under the FrmQuencInTShed form section.
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If strdata Is Nothing Then
                strdata = [Default]
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetTShedXMLFormTextValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

        Return strdata
    End Function

    ''' <summary>
    ''' Method that will update the XML File with a new value based on config 
    ''' </summary>
    ''' <param name="ConfigName">Config   Name which you want to change.</param>
    ''' <param name="NewValue">The new value to be placed in the XML file.</param>
    ''' <remarks></remarks>
    Public Sub SetXMLFrmQuencInTShedConfigValue(ByVal ConfigName As String, ByVal NewValue As String)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            ' Only an existing element under FrmQuencInTShed is overwritten.
            xmlNode.InnerText = NewValue
            xmlDoc.Save(Application.StartupPath & "\TShedConfig.xml")
        Catch ex As Exception
            Throw New Exception(ex.Message + " - SetXMLTShedConfigValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Overloads for string, Integer and Boolean all write text to the same Args element.
    ''' </summary>
    Public Sub SetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal NewValue As String)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            xmlNode.InnerText = NewValue
            xmlDoc.Save(Application.StartupPath & "\TShedConfig.xml")
        Catch ex As Exception
            Throw New Exception(ex.Message + " - SetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

    End Sub

    Public Sub SetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal NewValue As Integer)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            ' Written as plain digits, e.g. 224 is saved as "224".
            xmlNode.InnerText = CStr(NewValue)
            xmlDoc.Save(Application.StartupPath & "\TShedConfig.xml")
        Catch ex As Exception
            Throw New Exception(ex.Message + " - SetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try
    End Sub

    Public Sub SetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal NewValue As Boolean)
        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            ' CStr writes "True" or "False", which the Boolean getter reads back with CBool.
            xmlNode.InnerText = CStr(NewValue)
            xmlDoc.Save(Application.StartupPath & "\TShedConfig.xml")
        Catch ex As Exception
            Throw New Exception(ex.Message + " - SetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns the raw text with no conversion.
    ''' </summary>
    Public Function GetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal [Default] As String) As String

        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If strdata Is Nothing Then
                strdata = [Default]
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

        Return strdata

    End Function

    Public Function GetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal [Default] As Integer) As Integer

        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If String.IsNullOrEmpty(strdata) Then
                Return [Default]
            Else
                ' CInt throws on non-numeric text. It rounds decimals to the nearest even number,
                ' so "2.5" gives 2 and "3.5" gives 4.
                Return CInt(strdata)
            End If


        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

    End Function

    Public Function GetXMLFrmQuencInTShedArgsValue(ByVal ConfigName As String, ByVal [Default] As Boolean) As Boolean

        Dim xmlDoc As XmlDocument = New XmlDocument()
        Dim xmlNode As XmlNode
        Dim strdata As String
        Dim strXML As String

        Try
            xmlDoc.Load(Application.StartupPath & "\TShedConfig.xml")
            strXML = "/TShed/Forms-Config/FrmQuencInTShed/Args/" & ConfigName
            xmlNode = xmlDoc.SelectSingleNode(strXML)
            If xmlNode IsNot Nothing Then strdata = xmlNode.InnerText

            If String.IsNullOrEmpty(strdata) Then
                Return [Default]
            Else
                ' CBool accepts "True" or "False" in any case, and numeric text, where "0" is
                ' False and any other number is True. Anything else throws.
                Return CBool(strdata)
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message + " - GetXMLFrmQuencInTShedArgsValue")
        Finally
            xmlNode = Nothing
            xmlDoc = Nothing
        End Try

    End Function
#End Region

End Class
