' Declares XmlSerializer counterparts of the protocol-error types outside MicaService, so their
' names do not clash with the data-contract versions. Here Axis_Protocol_Error derives from
' SoapException, which lets the fault be thrown and caught as an exception while it still carries
' idX, Host, MsgErr and CodRet. XmlType places every type in one shared XML namespace. The setters
' store values directly, and there is no store for unknown elements.
Option Strict On
Option Explicit On 



'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class Axis_Protocol_Error
    Inherits System.Web.Services.Protocols.SoapException
    
    ''' <summary>
    ''' XmlSerializer maps the public properties, not these private fields, so hostXField is written
    ''' and read under the name Host.
    ''' </summary>
    Private idXField As String
    
    Private hostXField As String
    
    ''' <summary>
    ''' MsgErr and CodRet are separate from the Message and Code that SoapException itself holds,
    ''' and setting them does not change what the exception reports through its inherited members.
    ''' </summary>
    Private msgErrField As Msg_ErrorType
    
    Private codRetField As CodeRetourType
    
    '''<remarks/>
    Public Property idX() As String
        Get
            Return Me.idXField
        End Get
        Set
            ' Setters assign directly, with no comparison and no change notification.
            Me.idXField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Host() As String
        Get
            Return Me.hostXField
        End Get
        Set
            Me.hostXField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property MsgErr() As Msg_ErrorType
        Get
            Return Me.msgErrField
        End Get
        Set
            Me.msgErrField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property CodRet() As CodeRetourType
        Get
            Return Me.codRetField
        End Get
        Set
            Me.codRetField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class Msg_ErrorType
    
    ''' <summary>
    ''' With no ExtensionData member, elements that XmlSerializer cannot match are ignored on read
    ''' and lost on write.
    ''' </summary>
    Private codeErrorField As CodeErrorType
    
    Private libelleField As Libelle500Type
    
    ''' <summary>
    ''' The Detail attribute writes each item as its own Detail element with no wrapping array
    ''' element, and IsNullable makes a Nothing item come out as a nil element rather than being
    ''' left out.
    ''' </summary>
    Private detailField() As DetailType
    
    '''<remarks/>
    Public Property codeError() As CodeErrorType
        Get
            Return Me.codeErrorField
        End Get
        Set
            Me.codeErrorField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As Libelle500Type
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Detail", IsNullable:=true)>  _
    Public Property Detail() As DetailType()
        Get
            Return Me.detailField
        End Get
        Set
            Me.detailField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class CodeErrorType
    
    ''' <summary>
    ''' Short and Long cannot be Nothing, so a missing sez or code deserializes as 0.
    ''' </summary>
    Private sezField As Short
    
    Private codeField As Long
    
    '''<remarks/>
    Public Property sez() As Short
        Get
            Return Me.sezField
        End Get
        Set
            Me.sezField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property code() As Long
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class Libelle500Type
    
    ''' <summary>
    ''' Written as an attribute named value on the label's element, not as its text content, because
    ''' the property carries XmlAttribute.
    ''' </summary>
    Private valueField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class DetailType
    
    ''' <summary>
    ''' The detail's code reuses CodeErrorType and shares its shape and zero defaults.
    ''' </summary>
    Private codeField As CodeErrorType
    
    Private libelleField As Libelle500Type
    
    '''<remarks/>
    Public Property code() As CodeErrorType
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As Libelle500Type
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
Partial Public Class CodeRetourType
    
    ''' <summary>
    ''' Same members as CodeErrorType but a separate type, so the XML type name tells the two apart.
    ''' </summary>
    Private sezField As Short
    
    Private codeField As Long
    
    '''<remarks/>
    Public Property sez() As Short
        Get
            Return Me.sezField
        End Get
        Set
            Me.sezField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property code() As Long
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
End Class
