' Collects the purchase invoices, sales invoices and settlements and payments that XmlSerializer
' writes as three wrapper elements. The properties only store and return their arrays.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.vmi.lt/cms/imas/isaf")> _
Partial Public Class SourceDocuments

    ''' <summary>
    ''' Both invoice arrays name their items "Invoice". Only the enclosing element, PurchaseInvoices
    ''' or SalesInvoices, tells the two kinds apart in the XML, and that is how the serializer picks
    ''' the type on reading.
    ''' </summary>
    Private purchaseInvoicesField() As PurchaseInvoice

    Private salesInvoicesField() As SalesInvoice

    ''' <summary>
    ''' Nothing entries in this array are skipped on writing because its items are declared
    ''' non-nullable.
    ''' </summary>
    Private settlementsAndPaymentsField() As SettlementAndPayment

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("Invoice", IsNullable:=False)> _
    Public Property PurchaseInvoices() As PurchaseInvoice()
        Get
            Return Me.purchaseInvoicesField
        End Get
        Set(ByVal value As PurchaseInvoice())
            Me.purchaseInvoicesField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("Invoice", IsNullable:=False)> _
    Public Property SalesInvoices() As SalesInvoice()
        Get
            Return Me.salesInvoicesField
        End Get
        Set(ByVal value As SalesInvoice())
            Me.salesInvoicesField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> _
    Public Property SettlementsAndPayments() As SettlementAndPayment()
        Get
            Return Me.settlementsAndPaymentsField
        End Get
        Set(ByVal value As SettlementAndPayment())
            Me.settlementsAndPaymentsField = value
        End Set
    End Property
End Class
