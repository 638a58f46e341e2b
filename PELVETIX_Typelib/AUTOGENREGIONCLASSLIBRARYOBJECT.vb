Imports System.Xml.Serialization

''' <summary>
''' One library object of an autogen class, in the style the xsd tool generates.
''' </summary>
<System.Serializable(), _
System.CodeDom.Compiler.GeneratedCode("xsd", "4.0.30319.17929"), _
System.Diagnostics.DebuggerStepThrough(), _
System.ComponentModel.DesignerCategory("code"), _
System.Xml.Serialization.XmlType(AnonymousType:=True)> _
Public Class AUTOGENREGIONCLASSLIBRARYOBJECT
    Inherits Object

    ''' <summary>
    ''' Backing field of NAME; while it is Nothing, XmlSerializer writes no NAME element at all.
    ''' </summary>
    Private nAMEField As String

    Private gUIDField As String

    ''' <summary>
    ''' Unqualified form writes the element as a bare NAME with no namespace, the same as the plain
    ''' elements of the default.xml that FS_AutogenXml_Handler imports it into.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property NAME() As String
        Get
            Return Me.nAMEField
        End Get
        Set(ByVal value As String)
            Me.nAMEField = value
        End Set
    End Property

    ''' <summary>
    ''' The GUID is kept as a string, braces included, so it is serialized exactly as given;
    ''' FS_AutogenXml_Handler fills it from its light object constants.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> _
    Public Property GUID() As String
        Get
            Return Me.gUIDField
        End Get
        Set(ByVal value As String)
            Me.gUIDField = value
        End Set
    End Property

End Class
