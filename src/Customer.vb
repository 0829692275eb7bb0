' Holds one customer as plain string properties that XmlSerializer writes or reads as an element
' in the XML namespace set on the type. Each property only stores and returns its backing field,
' with no checks, so empty strings and Nothing pass through unchanged. The shape matches Supplier
' except for the ID member.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")> _
Partial Public Class Customer

    ''' <summary>
    ''' The serializer uses the public property and not this field, so renaming CustomerID renames
    ''' the XML element, while renaming the field changes nothing on the wire.
    ''' </summary>
    Private customerIDField As String

    Private vATRegistrationNumberField As String

    Private registrationNumberField As String

    Private countryField As String

    Private nameField As String

    '''<remarks/>
    Public Property CustomerID() As String
        Get
            Return Me.customerIDField
        End Get
        Set(ByVal value As String)
            Me.customerIDField = value
        End Set
    End Property

    '''<remarks/>
    Public Property VATRegistrationNumber() As String
        Get
            Return Me.vATRegistrationNumberField
        End Get
        Set(ByVal value As String)
            Me.vATRegistrationNumberField = value
        End Set
    End Property

    '''<remarks/>
    Public Property RegistrationNumber() As String
        Get
            Return Me.registrationNumberField
        End Get
        Set(ByVal value As String)
            Me.registrationNumberField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
    Public Property Country() As String
        Get
            ' Country is marked nullable for XML, so Nothing here is written as an empty element
            ' with xsi:nil="true". The other string members are simply left out when Nothing.
            Return Me.countryField
        End Get
        Set(ByVal value As String)
            Me.countryField = value
        End Set
    End Property

    '''<remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property
End Class
