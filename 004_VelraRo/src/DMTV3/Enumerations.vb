Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace DMTV3

    ''' <summary>
    ''' How the Vitale data were read: T (card in the reader), R (read earlier), D (entered by hand).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_nature
        T
        R
        D
    End Enum

    ''' <summary>
    ''' The card type travels as the text "1" or "2". The members are named Item1 and Item2 because
    ''' an identifier cannot start with a digit.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_type_carte
        ''' <summary>
        ''' XmlEnumAttribute makes Item1 serialize as "1", not as the member name.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("1")> Item1
        <System.Xml.Serialization.XmlEnumAttribute("2")> Item2
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_modeUseSecure
        ''' <summary>
        ''' Item0 is written as "0" and Item1 as "1"; any other value cannot be serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("0")> Item0
        <System.Xml.Serialization.XmlEnumAttribute("1")> Item1
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum type_version_masque
        ''' <summary>
        ''' The mask version travels as "1" or "2", mapped the same way as type_type_carte.
        ''' </summary>
        <System.Xml.Serialization.XmlEnumAttribute("1")> Item1
        <System.Xml.Serialization.XmlEnumAttribute("2")> Item2
    End Enum

    ''' <summary>
    ''' Without XmlEnumAttribute, each civility is written as its member name, for example "Madame".
    ''' Renaming a member therefore changes the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Enum long_civilite
        Monsieur
        Madame
        Mademoiselle
    End Enum

End Namespace
