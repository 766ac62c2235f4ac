''' <summary>
''' Choice identifiers for XmlSerializer. IncludeInSchema False keeps this type out of generated
''' schemas. Item stands for the "##any:" wildcard.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=false)>  _
Public Enum ItemsChoiceType2

    <System.Xml.Serialization.XmlEnumAttribute("##any:")>  _
    Item

    KeyName

    KeyValue

    MgmtData

    PGPData

    RetrievalMethod

    SPKIData

    X509Data
End Enum
