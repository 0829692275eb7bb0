' Groups the customer and supplier lists as two XML array elements for XmlSerializer. Both
' properties only store and return their arrays, without copying or checking them.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")> _
Partial Public Class MasterFiles

    ''' <summary>
    ''' Because array items are declared non-nullable, Nothing entries inside the array are skipped
    ''' instead of written as nil elements. A Nothing array leaves out the wrapper element entirely.
    ''' </summary>
    Private customersField() As Customer

    Private suppliersField() As Supplier

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
    Public Property Customers() As Customer()
        Get
            Return Me.customersField
        End Get
        Set(ByVal value As Customer())
            Me.customersField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
    Public Property Suppliers() As Supplier()
        Get
            Return Me.suppliersField
        End Get
        Set(ByVal value As Supplier())
            Me.suppliersField = value
        End Set
    End Property
End Class
