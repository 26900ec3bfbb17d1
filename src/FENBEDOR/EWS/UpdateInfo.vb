' Holds an update check result of a link, an availability flag and a version string, shaped for
' XML serialization by web service proxies. XmlSerializer fills and reads it through the public
' properties.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace FENBEDOR.EWS
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger skip over these simple accessors.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Public Class UpdateInfo
        Inherits Object
        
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
        
        ''' <summary>
        ''' Left False when the XML omits this element.
        ''' </summary>
        Public Property IsAvailable() As Boolean
            Get
                Return Me.isAvailableField
            End Get
            Set
                Me.isAvailableField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With no XmlElement attribute, the lowercase property name is the serialized element
        ''' name, so renaming it changes what deserializes.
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
