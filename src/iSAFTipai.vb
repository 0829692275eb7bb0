Imports System.Xml.Serialization

''' <summary>
''' The i.SAF schema's enumerations that iSAFStruktura.vb and PurchaseInvoice.vb use. Only
''' ISAFFileVersion.iSAF12 is set by the program; the others hold one member each.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")>  _
Public Enum ISAFFileVersion

  ''' <summary>
  ''' XmlEnumAttribute makes XmlSerializer write and read the text iSAF1.2 for this member, since an
  ''' identifier cannot hold the dot.
  ''' </summary>
  <System.Xml.Serialization.XmlEnumAttribute("iSAF1.2")>  _
  iSAF12
End Enum

''' <summary>
''' The members below carry no XmlEnumAttribute, so each is written under its own identifier and
''' renaming one changes the XML produced.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")>  _
Public Enum ISAFDataType
  ''' <summary>
  ''' The sole member has value 0, an enum's default, so a field of this type left unset still
  ''' serializes as F.
  ''' </summary>
  F
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")>  _
Public Enum ISAFshorttext2Type
  SF
End Enum

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")>  _
Public Enum ISAFSpecialTaxationType
  T
End Enum

''' <summary>
''' Declared in the same schema namespace as the types above, so the serializer qualifies it the
''' same way.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"),  _
 System.SerializableAttribute(),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")>  _
Public Enum ISAFshorttext1Type
  P
End Enum
