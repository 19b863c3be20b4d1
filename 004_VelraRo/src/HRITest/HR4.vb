' Maps an execution-context XML fragment to and from an object tree through XmlSerializer.
' CURMEDContexteMAExecution is the root: it holds one Cadre, repeated ActeFacture and
' PrestationFacturee entries, and one Executant, and each of these nests smaller records down to
' code-shaped leaves. None of the classes holds logic, since every property only reads or writes
' its backing field, so all behaviour comes from the serialization attributes. On write the tree
' is walked in property declaration order and null references are skipped. Optional Date and
' Decimal values appear only while their companion Specified flag is True.
Option Strict Off
Option Explicit On

Imports VelraRo.DMTV3
Namespace HRITest
''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecution
    
    ''' <summary>
    ''' Written as a single Cadre child element, first among the children because properties are
    ''' emitted in declaration order; left out entirely while Nothing.
    ''' </summary>
    Private cadreField As CURMEDContexteMAExecutionCadre
    
    ''' <summary>
    ''' Each array item becomes its own ActeFacture element directly under the parent, with no
    ''' wrapping collection element. A Nothing or empty array writes no ActeFacture at all, and
    ''' reading gathers every ActeFacture element found into a new array.
    ''' </summary>
    Private acteFactureField() As CURMEDContexteMAExecutionActeFacture
    
    ''' <summary>
    ''' Handled like the ActeFacture array, with repeated PrestationFacturee elements written after
    ''' the ActeFacture ones.
    ''' </summary>
    Private prestationFactureeField() As CURMEDContexteMAExecutionPrestationFacturee
    
    ''' <summary>
    ''' Single Executant child, written last; its only content is the nested AttributProf record.
    ''' </summary>
    Private executantField As CURMEDContexteMAExecutionExecutant
    
    '''<remarks/>
    Public Property Cadre() As CURMEDContexteMAExecutionCadre
        Get
            Return Me.cadreField
        End Get
        Set
            ' Stores the reference as given, with no check or copy, so one Cadre assigned to two
            ' contexts is shared and an edit through one shows in the other.
            Me.cadreField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("ActeFacture")>  _
    Public Property ActeFacture() As CURMEDContexteMAExecutionActeFacture()
        Get
            Return Me.acteFactureField
        End Get
        Set
            ' The caller's array is kept, not copied: replacing an item in that array later also
            ' changes what this context serializes.
            Me.acteFactureField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("PrestationFacturee")>  _
    Public Property PrestationFacturee() As CURMEDContexteMAExecutionPrestationFacturee()
        Get
            Return Me.prestationFactureeField
        End Get
        Set
            Me.prestationFactureeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Executant() As CURMEDContexteMAExecutionExecutant
        Get
            Return Me.executantField
        End Get
        Set
            Me.executantField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionCadre
    
    ''' <summary>
    ''' Code and Libelle are child elements of Cadre, written in that order and omitted while
    ''' Nothing.
    ''' </summary>
    Private codeField As String
    
    Private libelleField As String
    
    ''' <summary>
    ''' A, L, V and Q carry XmlAttribute, so they appear as attributes on the Cadre element rather
    ''' than as children. Any of them left Nothing produces no attribute, and an absent attribute
    ''' reads back as Nothing.
    ''' </summary>
    Private aField As String
    
    Private lField As String
    
    Private vField As String
    
    Private qField As String
    
    '''<remarks/>
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property A() As String
        Get
            Return Me.aField
        End Get
        Set
            Me.aField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property L() As String
        Get
            Return Me.lField
        End Get
        Set
            Me.lField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property V() As String
        Get
            Return Me.vField
        End Get
        Set
            Me.vField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Q() As String
        Get
            Return Me.qField
        End Get
        Set
            Me.qField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionActeFacture
    
    ''' <summary>
    ''' Mapped to xs:date, so only the day is written and the time of day is dropped: a value at
    ''' 14:30 round-trips as midnight of the same day. With no Specified flag the element is always
    ''' written, as 0001-01-01 when never assigned.
    ''' </summary>
    Private dateField As Date
    
    ''' <summary>
    ''' Risque and Exoneration share the Simple_Code type and become sibling child elements named
    ''' after the properties, skipped while Nothing.
    ''' </summary>
    Private risqueField As Simple_Code
    
    Private exonerationField As Simple_Code
    
    ''' <summary>
    ''' Nested Acte record, written after the two Simple_Code elements, with the same Code, Libelle
    ''' and A/L/V/Q layout as Cadre but in its own class.
    ''' </summary>
    Private acteField As CURMEDContexteMAExecutionActeFactureActe
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property [Date]() As Date
        Get
            Return Me.dateField
        End Get
        Set
            Me.dateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Risque() As Simple_Code
        Get
            Return Me.risqueField
        End Get
        Set
            Me.risqueField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Exoneration() As Simple_Code
        Get
            Return Me.exonerationField
        End Get
        Set
            Me.exonerationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Acte() As CURMEDContexteMAExecutionActeFactureActe
        Get
            Return Me.acteField
        End Get
        Set
            Me.acteField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionActeFactureActe
    
    ''' <summary>
    ''' Code and Libelle map to child elements of Acte; A, L, V and Q below map to attributes on the
    ''' Acte element.
    ''' </summary>
    Private codeField As String
    
    Private libelleField As String
    
    Private aField As String
    
    Private lField As String
    
    Private vField As String
    
    Private qField As String
    
    '''<remarks/>
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property A() As String
        Get
            Return Me.aField
        End Get
        Set
            Me.aField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property L() As String
        Get
            Return Me.lField
        End Get
        Set
            Me.lField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property V() As String
        Get
            Return Me.vField
        End Get
        Set
            Me.vField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Q() As String
        Get
            Return Me.qField
        End Get
        Set
            Me.qField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionPrestationFacturee
    
    ''' <summary>
    ''' Unlike the Date of ActeFacture, this one is optional: it is written only while DateSpecified
    ''' is True.
    ''' </summary>
    Private dateField As Date
    
    ''' <summary>
    ''' Linked to Date only through the serializer's rule of member name plus Specified, so renaming
    ''' either property silently breaks the pairing. Setting Date does not set this flag, so a
    ''' caller must set both or no Date element is written. On read the serializer sets it True when
    ''' a Date element is present; otherwise it stays False and Date stays 0001-01-01.
    ''' </summary>
    Private dateFieldSpecified As Boolean
    
    Private risqueField As Simple_Code
    
    Private exonerationField As Simple_Code
    
    Private natureField As CURMEDContexteMAExecutionPrestationFactureeNature
    
    ''' <summary>
    ''' Serialized as xs:decimal. A Decimal cannot be Nothing, so whether it is present is tracked
    ''' by QuantiteSpecified instead.
    ''' </summary>
    Private quantiteField As Decimal
    
    ''' <summary>
    ''' Example: Quantite = 2.5 with this flag False writes no Quantite element; with the flag True
    ''' the element carries 2.5.
    ''' </summary>
    Private quantiteFieldSpecified As Boolean
    
    ''' <summary>
    ''' Follows the same optional pattern as Quantite and is written only while CoefficientSpecified
    ''' is True.
    ''' </summary>
    Private coefficientField As Decimal
    
    Private coefficientFieldSpecified As Boolean
    
    ''' <summary>
    ''' Repeated DetailDePrestation elements, emitted after Coefficient with no wrapper element;
    ''' none are written while the array is Nothing or empty.
    ''' </summary>
    Private detailDePrestationField() As CURMEDContexteMAExecutionPrestationFactureeDetailDePrestation
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property [Date]() As Date
        Get
            Return Me.dateField
        End Get
        Set
            Me.dateField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DateSpecified() As Boolean
        Get
            ' XmlIgnore keeps this flag itself out of the XML, but the serializer still reads and
            ' writes it to decide whether Date is present.
            Return Me.dateFieldSpecified
        End Get
        Set
            Me.dateFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Risque() As Simple_Code
        Get
            Return Me.risqueField
        End Get
        Set
            Me.risqueField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Exoneration() As Simple_Code
        Get
            Return Me.exonerationField
        End Get
        Set
            Me.exonerationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Nature() As CURMEDContexteMAExecutionPrestationFactureeNature
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Quantite() As Decimal
        Get
            Return Me.quantiteField
        End Get
        Set
            Me.quantiteField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property QuantiteSpecified() As Boolean
        Get
            Return Me.quantiteFieldSpecified
        End Get
        Set
            Me.quantiteFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Coefficient() As Decimal
        Get
            Return Me.coefficientField
        End Get
        Set
            Me.coefficientField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property CoefficientSpecified() As Boolean
        Get
            Return Me.coefficientFieldSpecified
        End Get
        Set
            Me.coefficientFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("DetailDePrestation")>  _
    Public Property DetailDePrestation() As CURMEDContexteMAExecutionPrestationFactureeDetailDePrestation()
        Get
            Return Me.detailDePrestationField
        End Get
        Set
            Me.detailDePrestationField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionPrestationFactureeNature
    
    ''' <summary>
    ''' Same member layout as Cadre and Acte: Code and Libelle as child elements, and A, L, V and Q
    ''' as attributes on the Nature element.
    ''' </summary>
    Private codeField As String
    
    Private libelleField As String
    
    Private aField As String
    
    Private lField As String
    
    Private vField As String
    
    Private qField As String
    
    '''<remarks/>
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property A() As String
        Get
            Return Me.aField
        End Get
        Set
            Me.aField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property L() As String
        Get
            Return Me.lField
        End Get
        Set
            Me.lField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property V() As String
        Get
            Return Me.vField
        End Get
        Set
            Me.vField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Q() As String
        Get
            Return Me.qField
        End Get
        Set
            Me.qField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionPrestationFactureeDetailDePrestation
    
    ''' <summary>
    ''' Each item becomes a Delivre element written directly inside DetailDePrestation, before
    ''' Quantite.
    ''' </summary>
    Private delivreField() As CURMEDContexteMAExecutionPrestationFactureeDetailDePrestationDelivre
    
    ''' <summary>
    ''' Has no Specified partner, so it is always written, as 0 when unset, unlike the optional
    ''' Quantite of PrestationFacturee.
    ''' </summary>
    Private quantiteField As Decimal
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Delivre")>  _
    Public Property Delivre() As CURMEDContexteMAExecutionPrestationFactureeDetailDePrestationDelivre()
        Get
            Return Me.delivreField
        End Get
        Set
            Me.delivreField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Quantite() As Decimal
        Get
            Return Me.quantiteField
        End Get
        Set
            Me.quantiteField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionPrestationFactureeDetailDePrestationDelivre
    
    ''' <summary>
    ''' Has the same six members as the other code records but is a distinct class, so a Nature or
    ''' Cadre instance cannot be assigned where a Delivre is expected.
    ''' </summary>
    Private codeField As String
    
    Private libelleField As String
    
    Private aField As String
    
    Private lField As String
    
    Private vField As String
    
    Private qField As String
    
    '''<remarks/>
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property A() As String
        Get
            Return Me.aField
        End Get
        Set
            Me.aField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property L() As String
        Get
            Return Me.lField
        End Get
        Set
            Me.lField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property V() As String
        Get
            Return Me.vField
        End Get
        Set
            Me.vField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Q() As String
        Get
            Return Me.qField
        End Get
        Set
            Me.qField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionExecutant
    
    ''' <summary>
    ''' Only child of Executant; while it is Nothing, a non-null Executant is written as an empty
    ''' element.
    ''' </summary>
    Private attributProfField As CURMEDContexteMAExecutionExecutantAttributProf
    
    '''<remarks/>
    Public Property AttributProf() As CURMEDContexteMAExecutionExecutantAttributProf
        Get
            Return Me.attributProfField
        End Get
        Set
            Me.attributProfField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class CURMEDContexteMAExecutionExecutantAttributProf
    
    ''' <summary>
    ''' AttributProf follows the shared pattern: Code and Libelle become elements and A, L, V and Q
    ''' become attributes, each skipped while Nothing.
    ''' </summary>
    Private codeField As String
    
    Private libelleField As String
    
    Private aField As String
    
    Private lField As String
    
    Private vField As String
    
    Private qField As String
    
    '''<remarks/>
    Public Property Code() As String
        Get
            Return Me.codeField
        End Get
        Set
            Me.codeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Libelle() As String
        Get
            Return Me.libelleField
        End Get
        Set
            Me.libelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property A() As String
        Get
            Return Me.aField
        End Get
        Set
            Me.aField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property L() As String
        Get
            Return Me.lField
        End Get
        Set
            Me.lField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property V() As String
        Get
            Return Me.vField
        End Get
        Set
            Me.vField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Q() As String
        Get
            Return Me.qField
        End Get
        Set
            Me.qField = value
        End Set
    End Property
End Class

End Namespace
