' Enumerations that XmlSerializer turns into fixed text values in the messages of a web-service
' schema. Every type sits in the ServiceDMT namespace and carries the same XML namespace, so the
' serializer matches them to elements of that one schema. Each member is written as the string in
' its XmlEnumAttribute, or as its own name when it has none. Renaming a member without such an
' attribute changes what goes on the wire.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.ServiceModel

Namespace ServiceDMT

''' <summary>
''' Members go out as "1", "2" and "3". Reading any other text into this type makes deserialization
''' fail instead of falling back to a default.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Enum long_civilite

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2

    <System.Xml.Serialization.XmlEnumAttribute("3")>  _
    Item3
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Enum type_modeUseSecure

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
End Enum

''' <summary>
''' No member has an XmlEnumAttribute, so each one travels as its one-letter name; the names
''' themselves are the wire values and must not be renamed.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Enum type_nature

    R

    T

    S

    M

    V

    W

    Q

    D
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Enum type_type_carte

    <System.Xml.Serialization.XmlEnumAttribute("1")>  _
    Item1

    <System.Xml.Serialization.XmlEnumAttribute("2")>  _
    Item2
End Enum

''' <summary>
''' The members are prefixed with Item only because an identifier cannot start with a digit; the XML
''' text stays exactly "0D" or "0E".
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Public Enum type_version_masque

    <System.Xml.Serialization.XmlEnumAttribute("0D")>  _
    Item0D

    <System.Xml.Serialization.XmlEnumAttribute("0E")>  _
    Item0E
End Enum

End Namespace
