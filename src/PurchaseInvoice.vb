' Describes one purchase invoice for XmlSerializer: its number, a nested SupplierInfo, dates, type
' codes, references and totals. Every property only stores and returns its field with no
' validation. How each value is written comes from the attributes: date-only formatting, nil
' elements for empty optional dates, and renamed item elements for totals.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")> _
Partial Public Class PurchaseInvoice

    Private invoiceNoField As String

    ''' <summary>
    ''' SupplierInfo is serialized as a nested element. When it is Nothing, the element is left out.
    ''' </summary>
    Private supplierInfoField As SupplierInfo

    ''' <summary>
    ''' InvoiceDate is a non-nullable Date with DataType "date", so only the yyyy-MM-dd part is
    ''' written. An unset value is written as 0001-01-01 rather than left out.
    ''' </summary>
    Private invoiceDateField As Date

    Private invoiceTypeField As ISAFshorttext2Type

    Private specialTaxationField As ISAFSpecialTaxationType

    ''' <summary>
    ''' References is written as a wrapper element holding one element per Reference, and Nothing
    ''' entries are skipped.
    ''' </summary>
    Private referencesField() As Reference

    ''' <summary>
    ''' The two optional dates are nullable and marked IsNullable. A value without content is
    ''' written as an element with xsi:nil="true", and a nil element reads back as Nothing.
    ''' </summary>
    Private vATPointDateField As Date?

    Private registrationAccountDateField As Date?

    ''' <summary>
    ''' Each total is written as a DocumentTotal element inside the DocumentTotals wrapper, because
    ''' of the item name given on the property.
    ''' </summary>
    Private documentTotalsField() As PurchaseDocumentTotal

    '''<remarks/>
    Public Property InvoiceNo() As String
        Get
            Return Me.invoiceNoField
        End Get
        Set(ByVal value As String)
            Me.invoiceNoField = value
        End Set
    End Property

    '''<remarks/>
    Public Property SupplierInfo() As SupplierInfo
        Get
            Return Me.supplierInfoField
        End Get
        Set(ByVal value As SupplierInfo)
            Me.supplierInfoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property InvoiceDate() As Date
        Get
            Return Me.invoiceDateField
        End Get
        Set(ByVal value As Date)
            Me.invoiceDateField = value
        End Set
    End Property

    '''<remarks/>
    Public Property InvoiceType() As ISAFshorttext2Type
        Get
            Return Me.invoiceTypeField
        End Get
        Set(ByVal value As ISAFshorttext2Type)
            Me.invoiceTypeField = value
        End Set
    End Property

    '''<remarks/>
    Public Property SpecialTaxation() As ISAFSpecialTaxationType
        Get
            Return Me.specialTaxationField
        End Get
        Set(ByVal value As ISAFSpecialTaxationType)
            Me.specialTaxationField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
    Public Property References() As Reference()
        Get
            Return Me.referencesField
        End Get
        Set(ByVal value As Reference())
            Me.referencesField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", IsNullable:=True)> _
    Public Property VATPointDate() As Date?
        Get
            Return Me.vATPointDateField
        End Get
        Set(ByVal value As Date?)
            Me.vATPointDateField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date", IsNullable:=True)> _
    Public Property RegistrationAccountDate() As Date?
        Get
            Return Me.registrationAccountDateField
        End Get
        Set(ByVal value As Date?)
            Me.registrationAccountDateField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("DocumentTotal", IsNullable:=False)> _
    Public Property DocumentTotals() As PurchaseDocumentTotal()
        Get
            Return Me.documentTotalsField
        End Get
        Set(ByVal value As PurchaseDocumentTotal())
            Me.documentTotalsField = value
        End Set
    End Property
End Class
