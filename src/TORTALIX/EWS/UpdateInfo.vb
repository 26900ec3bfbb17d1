' Holds the result of an update check (a URL, an availability flag and a version string) as a
' plain data object whose public properties the XML serializer reads and writes.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace TORTALIX.EWS
    
    ''' <summary>
    ''' The XmlType namespace sets the XML namespace the serializer uses for this type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UpdateInfo
        
        Private urlField As String
        
        Private isAvailableField As Boolean
        
        Private newVersionField As String
        
        Public Property Url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        Public Property IsAvailable() As Boolean
            Get
                Return Me.isAvailableField
            End Get
            Set
                Me.isAvailableField = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer takes the element name from the property name as written, lower-case
        ''' start included, so renaming it changes the XML.
        ''' </summary>
        Public Property newVersion() As String
            Get
                Return Me.newVersionField
            End Get
            Set
                Me.newVersionField = value
            End Set
        End Property

    End Class
    
End Namespace
