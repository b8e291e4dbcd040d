Namespace FenvoVia.PackandShip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rptPackSlip
    Inherits DevExpress.XtraReports.UI.XtraReport

    'XtraReport overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Designer
    'It can be modified using the Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.parShipDate = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parCustomerNumber = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parOrderNumber = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parBillTo = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parShipTo = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parCustPONo = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parGeneric = New DevExpress.XtraReports.Parameters.Parameter()
        Me.parOrderComplete = New DevExpress.XtraReports.Parameters.Parameter()
        '
        'parShipDate
        '
        Me.parShipDate.Description = "Ship Date"
        Me.parShipDate.Name = "parShipDate"
        Me.parShipDate.Type = GetType(System.DateTime)
        Me.parShipDate.Visible = False
        '
        'parCustomerNumber
        '
        Me.parCustomerNumber.Description = "Customer No."
        Me.parCustomerNumber.Name = "parCustomerNumber"
        Me.parCustomerNumber.Type = GetType(System.String)
        Me.parCustomerNumber.Visible = False
        '
        'parOrderNumber
        '
        Me.parOrderNumber.Description = "Order No."
        Me.parOrderNumber.Name = "parOrderNumber"
        Me.parOrderNumber.Type = GetType(System.String)
        Me.parOrderNumber.Visible = False
        '
        'parBillTo
        '
        Me.parBillTo.Description = "Bill To"
        Me.parBillTo.Name = "parBillTo"
        Me.parBillTo.Type = GetType(System.String)
        Me.parBillTo.Visible = False
        '
        'parShipTo
        '
        Me.parShipTo.Description = "Ship To"
        Me.parShipTo.Name = "parShipTo"
        Me.parShipTo.Type = GetType(System.String)
        Me.parShipTo.Visible = False
        '
        'parCustPONo
        '
        Me.parCustPONo.Description = "Customer PO No."
        Me.parCustPONo.Name = "parCustPONo"
        Me.parCustPONo.Type = GetType(System.String)
        Me.parCustPONo.Visible = False
        '
        'parGeneric
        '
        Me.parGeneric.Description = "Generic Pack Slip"
        Me.parGeneric.Name = "parGeneric"
        Me.parGeneric.Type = GetType(System.Boolean)
        Me.parGeneric.Visible = False
        '
        'parOrderComplete
        '
        Me.parOrderComplete.Description = "Order Status"
        Me.parOrderComplete.Name = "parOrderComplete"
        Me.parOrderComplete.Type = GetType(System.String)
        Me.parOrderComplete.Visible = False
        '
        'rptPackSlip
        '
        Me.Parameters.AddRange(New DevExpress.XtraReports.Parameters.Parameter() {Me.parShipDate, Me.parCustomerNumber, Me.parOrderNumber, Me.parBillTo, Me.parShipTo, Me.parCustPONo, Me.parGeneric, Me.parOrderComplete})

    End Sub
    Friend WithEvents parShipDate As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parCustomerNumber As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parOrderNumber As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parBillTo As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parShipTo As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parCustPONo As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parGeneric As DevExpress.XtraReports.Parameters.Parameter
    Friend WithEvents parOrderComplete As DevExpress.XtraReports.Parameters.Parameter

End Class
End Namespace
