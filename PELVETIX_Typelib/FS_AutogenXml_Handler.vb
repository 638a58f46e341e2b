''' <summary>
''' Reads and edits a simulator's Autogen\default.xml (AUTOGEN > REGION > CLASS > LIBRARYOBJECT).
''' Only the light object classes are added; everything else in the file is saved back as it was.
''' </summary>
Public Class FS_AutogenXml_Handler
    Private Const myLightObjectMdlV405Guid As String = "{d0e3a1c4-7b52-4f0e-9c1a-5e4c0b7a0405}"
    Private Const myLightObjectMdlV412Guid As String = "{d0e3a1c4-7b52-4f0e-9c1a-5e4c0b7a0412}"

    ''' <summary>
    ''' Set only by LoadXml; every other member needs LoadXml to have run first.
    ''' </summary>
    Private myXml As System.Xml.XmlDocument

    Public Sub LoadXml(ByVal fileName As String)
        myXml = New System.Xml.XmlDocument
        ' Keeps the original whitespace, so SaveXml changes nothing but the added classes.
        myXml.PreserveWhitespace = True
        myXml.Load(fileName)
    End Sub

    Public ReadOnly Property HasLightObjectMdlV405 As Boolean
        Get
            Return HasGuid(myLightObjectMdlV405Guid)
        End Get
    End Property

    Public ReadOnly Property HasLightObjectMdlV412 As Boolean
        Get
            Return HasGuid(myLightObjectMdlV412Guid)
        End Get
    End Property

    Public Sub AddLightObjectMdlV405()
        AddLightObject("DORMELIN light object v4.05", myLightObjectMdlV405Guid)
    End Sub

    Public Sub AddLightObjectMdlV412()
        AddLightObject("DORMELIN light object v4.12", myLightObjectMdlV412Guid)
    End Sub

    Public Sub SaveXml(ByVal fileName As String)
        myXml.Save(fileName)
    End Sub

    Private Function HasGuid(ByVal guid As String) As Boolean
        ' Case-insensitive search over the whole document text, braces included, so the GUID
        ' counts wherever it appears.
        Return myXml.OuterXml.IndexOf(guid, StringComparison.OrdinalIgnoreCase) <> -1
    End Function

    ''' <summary>
    ''' Adds one CLASS holding the library object to every REGION.
    ''' </summary>
    Private Sub AddLightObject(ByVal name As String, ByVal guid As String)
        ' The CLASS element is built through XmlSerializer from the typed classes and then
        ' imported as a node.
        Dim myObject As New AUTOGENREGIONCLASSLIBRARYOBJECT
        myObject.NAME = name
        myObject.GUID = guid
        Dim myAutogenClass As New AUTOGENREGIONCLASS
        myAutogenClass.NAME = name
        myAutogenClass.LIBRARYOBJECT = {myObject}

        Dim mySerializer As New System.Xml.Serialization.XmlSerializer(GetType(AUTOGENREGIONCLASS),
                                                                       New System.Xml.Serialization.XmlRootAttribute("CLASS"))
        Dim myNamespaces As New System.Xml.Serialization.XmlSerializerNamespaces
        ' Mapping the empty prefix to the empty namespace stops the serializer from adding xsi and
        ' xsd declarations to CLASS.
        myNamespaces.Add("", "")
        Dim mySettings As New System.Xml.XmlWriterSettings
        ' LoadXml of the snippet needs only the element, with no XML declaration.
        mySettings.OmitXmlDeclaration = True
        Dim myText As New System.IO.StringWriter
        Using myWriter As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(myText, mySettings)
            mySerializer.Serialize(myWriter, myAutogenClass, myNamespaces)
        End Using
        Dim myAutogenClassXml As New System.Xml.XmlDocument
        myAutogenClassXml.LoadXml(myText.ToString)

        For Each myRegion As System.Xml.XmlNode In myXml.SelectNodes("/AUTOGEN/REGION")
            ' ImportNode makes a deep copy owned by myXml for each REGION. Calling this twice adds
            ' a second CLASS, and with no REGION nothing is added.
            myRegion.AppendChild(myXml.ImportNode(myAutogenClassXml.DocumentElement, True))
        Next
    End Sub
End Class
