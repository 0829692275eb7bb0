' Holds one supplier as plain string properties that XmlSerializer writes or reads as an element
' in the type's XML namespace. Each property only stores and returns its backing field, with no
' checks, so empty strings and Nothing pass through unchanged. The shape matches Customer except
' that the ID member is SupplierID.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")> _
Partial Public Class Supplier

    ''' <summary>
    ''' The XML element name comes from the property SupplierID, not from this field.
    ''' </summary>
    Private supplierIDField As String

    Private vATRegistrationNumberField As String

    Private registrationNumberField As String

    Private countryField As String

    Private nameField As String

    '''<remarks/>
    Public Property SupplierID() As String
        Get
            Return Me.supplierIDField
        End Get
        Set(ByVal value As String)
            Me.supplierIDField = value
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
            ' Country is the one member marked nullable, so Nothing is written as an element with
            ' xsi:nil="true". The other members are left out when Nothing.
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
