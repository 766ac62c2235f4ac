' Status-code enumerations that XmlSerializer maps to the digit strings in their XmlEnumAttribute.
' All three share one XML namespace, so they resolve against the same schema. Any status text
' outside the declared values makes deserialization fail.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace ServiceAUTH_APCV

    ''' <summary>
    ''' Only "0" is declared here. A response carrying any other status for this call cannot be read
    ''' into this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>  _
    Public Enum CodeStatutAuthentifierUtilisateurApCVType

        <System.Xml.Serialization.XmlEnumAttribute("0")>  _
        Item0
    End Enum

    ''' <summary>
    ''' Accepts "0" and "1". The member names carry no meaning, so callers must compare against
    ''' Item0 and Item1 directly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>  _
    Public Enum CodeStatutRestituerContexteApCVType

        <System.Xml.Serialization.XmlEnumAttribute("0")>  _
        Item0

        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
    End Enum

    ''' <summary>
    ''' Same two values as the previous enumeration, but a separate type. The two cannot be assigned
    ''' to each other without a conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>  _
    Public Enum CodeStatutDetruireContexteApCVType

        <System.Xml.Serialization.XmlEnumAttribute("0")>  _
        Item0

        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
    End Enum
End Namespace
