' Defines the data-contract classes for a protocol error reply. Axis_Protocol_Error carries an
' identifier, a host, a message and a return code. The message (Msg_ErrorType) holds an error
' code, a label and an array of details, and each detail pairs its own code and label. All the
' classes share one contract namespace, so DataContractSerializer reads and writes them as one
' tree. Each class implements IExtensibleDataObject and keeps unrecognized elements in
' ExtensionData, so they survive a read-then-write round trip.
Option Strict On
Option Explicit On


Namespace MicaService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class Axis_Protocol_Error
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        ''' <summary>
        ''' NonSerialized keeps the unknown-element store out of binary serialization of this
        ''' Serializable class, while the data-contract serializer fills it through ExtensionData.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization succeed on a stream that lacks this field,
        ''' leaving it Nothing instead of throwing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private idXField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private hostXField As String
        
        ''' <summary>
        ''' Holds the nested error message and stays Nothing when the reply omits it, so callers
        ''' must test it before reading codeError, Libelle or Detail.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private msgErrField As Msg_ErrorType
        
        ''' <summary>
        ''' Return code kept as a separate object with its own sez and code pair, and Nothing when
        ''' absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codRetField As CodeRetourType
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids. When reading, the serializer stores
        ''' here any member it cannot map and writes it back on output, so a reply that is read and
        ''' resent keeps fields this class does not declare.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The data-contract name comes from the property, so this member is idX on the wire.
        ''' Renaming the property changes the contract, and renaming the field does not.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property idX() As String
            Get
                Return Me.idXField
            End Get
            Set
                ' Stores only when value is a different object. An equal string held in another
                ' instance is still stored, so the visible effect is that of a plain assignment.
                If (Object.ReferenceEquals(Me.idXField, value) <> true) Then
                    Me.idXField = value
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Serialized as Host even though its field is named hostXField, because DataMember takes
        ''' the property name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Host() As String
            Get
                Return Me.hostXField
            End Get
            Set
                If (Object.ReferenceEquals(Me.hostXField, value) <> true) Then
                    Me.hostXField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MsgErr() As Msg_ErrorType
            Get
                Return Me.msgErrField
            End Get
            Set
                ' Identity check as for idX: assigning the same message object again leaves the
                ' field untouched.
                If (Object.ReferenceEquals(Me.msgErrField, value) <> true) Then
                    Me.msgErrField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CodRet() As CodeRetourType
            Get
                Return Me.codRetField
            End Get
            Set
                If (Object.ReferenceEquals(Me.codRetField, value) <> true) Then
                    Me.codRetField = value
                End If
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class Msg_ErrorType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codeErrorField As CodeErrorType
        
        ''' <summary>
        ''' The label is wrapped in its own type with a single value member rather than held as a
        ''' plain string.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private libelleField As Libelle500Type
        
        ''' <summary>
        ''' Details arrive as an array that is Nothing when the element is missing, so code that
        ''' loops over it must test for Nothing first.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private detailField() As DetailType
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The lowercase name is used unchanged as the contract member name, and XML names are
        ''' case-sensitive, so changing its case stops incoming elements from matching.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property codeError() As CodeErrorType
            Get
                Return Me.codeErrorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.codeErrorField, value) <> true) Then
                    Me.codeErrorField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Libelle() As Libelle500Type
            Get
                Return Me.libelleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.libelleField, value) <> true) Then
                    Me.libelleField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Detail() As DetailType()
            Get
                Return Me.detailField
            End Get
            Set
                ' Compares array references only. Replacing the array with another holding the
                ' same items still stores it, and editing items in place never passes through this
                ' setter.
                If (Object.ReferenceEquals(Me.detailField, value) <> true) Then
                    Me.detailField = value
                End If
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class CodeErrorType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' These are value types, so when an element is missing the field stays 0, and a zero
        ''' cannot be told apart from an absent value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private sezField As Short
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codeField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property sez() As Short
            Get
                Return Me.sezField
            End Get
            Set
                ' Short.Equals compares by value, so storing the number already held is skipped
                ' with no visible difference.
                If (Me.sezField.Equals(value) <> true) Then
                    Me.sezField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property code() As Long
            Get
                Return Me.codeField
            End Get
            Set
                ' Same value comparison, applied to the Long code.
                If (Me.codeField.Equals(value) <> true) Then
                    Me.codeField = value
                End If
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class Libelle500Type
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The label's only payload, exposed as the contract member named value.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private valueField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property value() As String
            Get
                Return Me.valueField
            End Get
            Set
                ' Inside this setter the bare name value is the setter parameter, which shadows
                ' the property of the same name, so the test compares the field with the incoming
                ' string.
                If (Object.ReferenceEquals(Me.valueField, value) <> true) Then
                    Me.valueField = value
                End If
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class DetailType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' A detail reuses CodeErrorType, so its code carries the same sez and code pair, with the
        ''' same 0 defaults, as the message's own code.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codeField As CodeErrorType
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private libelleField As Libelle500Type
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property code() As CodeErrorType
            Get
                Return Me.codeField
            End Get
            Set
                ' Identity comparison, as in the other reference-typed setters.
                If (Object.ReferenceEquals(Me.codeField, value) <> true) Then
                    Me.codeField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Libelle() As Libelle500Type
            Get
                Return Me.libelleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.libelleField, value) <> true) Then
                    Me.libelleField = value
                End If
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.SerializableAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="urn:Vitale-fr:AXIS:202")>  _
    Partial Public Class CodeRetourType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Same two members as CodeErrorType but a distinct contract type, so an instance of one
        ''' cannot be used where the other is expected even though their data match.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private sezField As Short
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private codeField As Long
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property sez() As Short
            Get
                Return Me.sezField
            End Get
            Set
                If (Me.sezField.Equals(value) <> true) Then
                    Me.sezField = value
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property code() As Long
            Get
                Return Me.codeField
            End Get
            Set
                ' Value comparison, and an absent code reads as 0.
                If (Me.codeField.Equals(value) <> true) Then
                    Me.codeField = value
                End If
            End Set
        End Property
    End Class
    
End Namespace
