' Maps a request and its card-data sections to and from XML through XmlSerializer.
' type_consulterHR is the top object, combining a RequetePersonne, a type_donnees_vitale and a
' type_donnees_CPS, and it places each in its own XML namespace. The CPS branch nests
' type_porteur, type_caracteristiquesNationales and type_identifiantNational. The request branch
' nests Sujet, Certificat, repeated Objet and one Validite, and type_identite groups
' type_NIRcertifie, a detailed name and a birth value. Apart from two constructors that preset
' strings, every member is a plain property over a backing field, so the serialization attributes
' alone decide how each value is read and written.
Option Strict Off
Option Explicit On

Imports VelraRo.DMTV3
Namespace HRITest
''' <remarks/>
<System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantNational)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantType)),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_identifiant
    
    ''' <summary>
    ''' Because this class lists both subclasses with XmlInclude, a member typed type_identifiant
    ''' may hold a type_identifiantNational or a type_identifiantType, and the serializer records
    ''' which one with an xsi:type marker. Without those includes, serializing a subclass instance
    ''' through a base-typed member throws.
    ''' </summary>
    Private cleField As String
    
    ''' <summary>
    ''' Bound with XmlText, so the element's text content fills Value and cle comes from an
    ''' attribute of the same element. Both are written back out in that form, and a Nothing Value
    ''' leaves the element's text empty.
    ''' </summary>
    Private valueField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_identifiantNational
    Inherits type_identifiant
    
    ''' <summary>
    ''' Adds a type attribute to the inherited cle attribute and text. type_identifiantType has the
    ''' same shape but is a separate subclass, so only the xsi:type marker tells the two apart when
    ''' the declared member type is the base class.
    ''' </summary>
    Private typeField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_identifiantType
    Inherits type_identifiant
    
    ''' <summary>
    ''' Mirrors the type field of type_identifiantNational; the two subclasses differ only by their
    ''' class.
    ''' </summary>
    Private typeField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_caracteristiquesNationales
    
    ''' <summary>
    ''' Declared as the subclass itself, so the serializer writes this element without an xsi:type
    ''' marker and always builds a type_identifiantNational when reading it.
    ''' </summary>
    Private identifiantNationalField As type_identifiantNational
    
    ''' <summary>
    ''' Written as an attribute only while typeCarteSpecified is True, following the same Specified
    ''' rule as the element members; setting typeCarte alone writes nothing.
    ''' </summary>
    Private typeCarteField As type_carteCPS
    
    ''' <summary>
    ''' The serializer sets this True when it reads a typeCarte attribute, so False after reading
    ''' means the attribute was absent and typeCarte holds its default value.
    ''' </summary>
    Private typeCarteFieldSpecified As Boolean
    
    ''' <summary>
    ''' The remaining string members are attributes of the same element and are omitted while
    ''' Nothing; an empty string is still written as an empty attribute.
    ''' </summary>
    Private codeProfessionField As String
    
    Private codeMetierField As String
    
    Private codeSituationProfessionnelleField As String
    
    Private nomExerciceField As String
    
    '''<remarks/>
    Public Property identifiantNational() As type_identifiantNational
        Get
            Return Me.identifiantNationalField
        End Get
        Set
            Me.identifiantNationalField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property typeCarte() As type_carteCPS
        Get
            Return Me.typeCarteField
        End Get
        Set
            Me.typeCarteField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property typeCarteSpecified() As Boolean
        Get
            Return Me.typeCarteFieldSpecified
        End Get
        Set
            Me.typeCarteFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeProfession() As String
        Get
            Return Me.codeProfessionField
        End Get
        Set
            Me.codeProfessionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeMetier() As String
        Get
            Return Me.codeMetierField
        End Get
        Set
            Me.codeMetierField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeSituationProfessionnelle() As String
        Get
            Return Me.codeSituationProfessionnelleField
        End Get
        Set
            Me.codeSituationProfessionnelleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomExercice() As String
        Get
            Return Me.nomExerciceField
        End Get
        Set
            Me.nomExerciceField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_porteur
    
    ''' <summary>
    ''' Child element holding the national characteristics; the three name strings below are
    ''' attributes of the same element.
    ''' </summary>
    Private caracteristiquesNationalesField As type_caracteristiquesNationales
    
    Private nomPatronymiqueField As String
    
    Private nomMaritalField As String
    
    Private prenomUsuelField As String
    
    '''<remarks/>
    Public Property caracteristiquesNationales() As type_caracteristiquesNationales
        Get
            Return Me.caracteristiquesNationalesField
        End Get
        Set
            Me.caracteristiquesNationalesField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomPatronymique() As String
        Get
            Return Me.nomPatronymiqueField
        End Get
        Set
            Me.nomPatronymiqueField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomMarital() As String
        Get
            Return Me.nomMaritalField
        End Get
        Set
            Me.nomMaritalField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property prenomUsuel() As String
        Get
            Return Me.prenomUsuelField
        End Get
        Set
            Me.prenomUsuelField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Public Class type_donnees_CPS
    
    ''' <summary>
    ''' Child element for the holder, left out while Nothing.
    ''' </summary>
    Private porteurField As type_porteur
    
    Private niveauField As String
    
    ''' <summary>
    ''' The serializer calls this parameterless constructor before it fills the members, so reading
    ''' XML that lacks a niveau attribute leaves the preset value in place instead of Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' No DefaultValue is declared for niveau, so this preset is written as an attribute on
        ' every new object unless a caller sets it to Nothing.
        Me.niveauField = "01.00"
    End Sub
    
    '''<remarks/>
    Public Property porteur() As type_porteur
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            Me.niveauField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/HR5")>  _
Public Class type_consulterHR
    
    ''' <summary>
    ''' Each of the three properties sets its own element namespace through XmlElement, different
    ''' from the namespace of type_consulterHR itself, so a reader must match the namespace as well
    ''' as the local name for each child.
    ''' </summary>
    Private requetePersonneField As RequetePersonne
    
    ''' <summary>
    ''' Left out while Nothing, as are its two sibling members.
    ''' </summary>
    Private donneesVitaleField As type_donnees_vitale
    
    Private donneesCPSField As type_donnees_CPS
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Property RequetePersonne() As RequetePersonne
        Get
            Return Me.requetePersonneField
        End Get
        Set
            Me.requetePersonneField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Property donneesVitale() As type_donnees_vitale
        Get
            Return Me.donneesVitaleField
        End Get
        Set
            Me.donneesVitaleField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Property donneesCPS() As type_donnees_CPS
        Get
            Return Me.donneesCPSField
        End Get
        Set
            Me.donneesCPSField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class RequetePersonne
    
    ''' <summary>
    ''' xs:date with no Specified flag: always written, as 0001-01-01 if not assigned, and any time
    ''' of day is lost.
    ''' </summary>
    Private dateField As Date
    
    ''' <summary>
    ''' Fonction and Sujet become child elements after Date, in declaration order, skipped while
    ''' Nothing.
    ''' </summary>
    Private fonctionField As Simple_Code
    
    Private sujetField As RequetePersonneSujet
    
    ''' <summary>
    ''' The three version and profile strings carry DefaultValue attributes equal to what the
    ''' constructor assigns, and the serializer omits an attribute whose value equals its
    ''' DefaultValue.
    ''' </summary>
    Private pGMD_VersionField As String
    
    Private pGMD_ProfilField As String
    
    Private profil_VersionField As String
    
    ''' <summary>
    ''' Has no default, so it is omitted while Nothing and written as given otherwise.
    ''' </summary>
    Private contratEchangeField As String
    
    ''' <summary>
    ''' Example: a new RequetePersonne holds "1.4", "WPSREQ" and "1.7", so none of those three
    ''' attributes is written. Setting PGMD_Version to "1.5" makes only that attribute appear. On
    ''' read, an absent attribute keeps the constructor value.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' This value and the DefaultValue on PGMD_Version must change together; if they differ,
        ' the constructor value no longer matches the default and is written on every new object.
        ' The same holds for the two lines below.
        Me.pGMD_VersionField = "1.4"
        Me.pGMD_ProfilField = "WPSREQ"
        Me.profil_VersionField = "1.7"
    End Sub
    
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
    Public Property Fonction() As Simple_Code
        Get
            Return Me.fonctionField
        End Get
        Set
            Me.fonctionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Sujet() As RequetePersonneSujet
        Get
            Return Me.sujetField
        End Get
        Set
            Me.sujetField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute("1.4"),  _
     System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property PGMD_Version() As String
        Get
            Return Me.pGMD_VersionField
        End Get
        Set
            Me.pGMD_VersionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute("WPSREQ"),  _
     System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property PGMD_Profil() As String
        Get
            Return Me.pGMD_ProfilField
        End Get
        Set
            Me.pGMD_ProfilField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.ComponentModel.DefaultValueAttribute("1.7"),  _
     System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Profil_Version() As String
        Get
            Return Me.profil_VersionField
        End Get
        Set
            Me.profil_VersionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property ContratEchange() As String
        Get
            Return Me.contratEchangeField
        End Get
        Set
            Me.contratEchangeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class RequetePersonneSujet
    
    ''' <summary>
    ''' Single child element; a non-null Sujet is written empty while this is Nothing.
    ''' </summary>
    Private certificatField As RequetePersonneSujetCertificat
    
    '''<remarks/>
    Public Property Certificat() As RequetePersonneSujetCertificat
        Get
            Return Me.certificatField
        End Get
        Set
            Me.certificatField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class RequetePersonneSujetCertificat
    
    ''' <summary>
    ''' Repeated Objet elements written straight under Certificat ahead of Validite, with no
    ''' wrapper; none while the array is Nothing or empty.
    ''' </summary>
    Private objetField() As RequetePersonneSujetCertificatObjet
    
    ''' <summary>
    ''' Validite element carrying start and end dates, omitted while Nothing.
    ''' </summary>
    Private validiteField As RequetePersonneSujetCertificatValidite
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("Objet")>  _
    Public Property Objet() As RequetePersonneSujetCertificatObjet()
        Get
            Return Me.objetField
        End Get
        Set
            Me.objetField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property Validite() As RequetePersonneSujetCertificatValidite
        Get
            Return Me.validiteField
        End Get
        Set
            Me.validiteField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
Public Class RequetePersonneSujetCertificatObjet
    
    ''' <summary>
    ''' Objet has a Code element but no Libelle, unlike the other code-shaped records; A, L, V and Q
    ''' again map to attributes.
    ''' </summary>
    Private codeField As String
    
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
Public Class RequetePersonneSujetCertificatValidite
    
    ''' <summary>
    ''' Debut and Fin are both xs:date with no Specified flag, so both are always written, each
    ''' defaulting to 0001-01-01; nothing here checks that Debut comes before Fin.
    ''' </summary>
    Private debutField As Date
    
    Private finField As Date
    
    ''' <summary>
    ''' Q is the only attribute on Validite, omitted while Nothing.
    ''' </summary>
    Private qField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property Debut() As Date
        Get
            Return Me.debutField
        End Get
        Set
            Me.debutField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
    Public Property Fin() As Date
        Get
            Return Me.finField
        End Get
        Set
            Me.finField = value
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
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_naissance
    
    ''' <summary>
    ''' rang is an attribute and Value is the element text. Both stay strings, so the serializer
    ''' passes the text through without parsing or checking it as a date.
    ''' </summary>
    Private rangField As String
    
    Private valueField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property rang() As String
        Get
            Return Me.rangField
        End Get
        Set
            Me.rangField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_nomDetaille
    
    ''' <summary>
    ''' civilite is an attribute written only while civiliteSpecified is True; after reading, a
    ''' False flag means the attribute was missing.
    ''' </summary>
    Private civiliteField As long_civilite
    
    Private civiliteFieldSpecified As Boolean
    
    ''' <summary>
    ''' The four name strings are attributes of the nomDetaille element, each omitted while Nothing
    ''' and kept as an empty attribute when set to an empty string.
    ''' </summary>
    Private prenomField As String
    
    Private nomUsuelField As String
    
    Private nomUsageField As String
    
    Private nomFamilleField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property civilite() As long_civilite
        Get
            Return Me.civiliteField
        End Get
        Set
            Me.civiliteField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property civiliteSpecified() As Boolean
        Get
            Return Me.civiliteFieldSpecified
        End Get
        Set
            Me.civiliteFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property prenom() As String
        Get
            Return Me.prenomField
        End Get
        Set
            Me.prenomField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomUsuel() As String
        Get
            Return Me.nomUsuelField
        End Get
        Set
            Me.nomUsuelField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomUsage() As String
        Get
            Return Me.nomUsageField
        End Get
        Set
            Me.nomUsageField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomFamille() As String
        Get
            Return Me.nomFamilleField
        End Get
        Set
            Me.nomFamilleField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Class type_identite
    
    ''' <summary>
    ''' Three child elements written in declaration order, NIRcertifie, then nomDetaille, then
    ''' dateNaissance, each skipped while Nothing.
    ''' </summary>
    Private nIRcertifieField As type_NIRcertifie
    
    Private nomDetailleField As type_nomDetaille
    
    Private dateNaissanceField As type_naissance
    
    '''<remarks/>
    Public Property NIRcertifie() As type_NIRcertifie
        Get
            Return Me.nIRcertifieField
        End Get
        Set
            Me.nIRcertifieField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property nomDetaille() As type_nomDetaille
        Get
            Return Me.nomDetailleField
        End Get
        Set
            Me.nomDetailleField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property dateNaissance() As type_naissance
        Get
            Return Me.dateNaissanceField
        End Get
        Set
            Me.dateNaissanceField = value
        End Set
    End Property
End Class

End Namespace
