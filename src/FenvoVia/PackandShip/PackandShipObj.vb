' Two plain data holders for a packing slip: PackListLineItem is one line of the slip, and
' PackingSlip is the header that carries a list of those lines. A line is either filled field by
' field through its empty constructor or copied in one step from a GalaxyShipmentItem.
Imports System.Drawing.Printing
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports DevExpress.XtraReports.UI
Imports RenleTro.Common
Imports RenleTro.Tracking
Imports RenleTro.Tracking.DataModels.Tables
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports Westwind.Utilities
Imports DevExpress.XtraEditors.Repository
Imports System.Management

Namespace FenvoVia.PackandShip

    Public Class PackListLineItem
        Public Property ItemId As String
        Public Property Description As String
        Public Property QtyOrdered As Integer
        Public Property QtyShip As Integer
        Public Property QtyBackOrdered As Integer
        Public Property ExtCmnt As String

        ''' <summary>
        ''' Leaves strings as Nothing and the quantities at zero.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(Item As GalaxyShipmentItem)
            Me.ItemId = Item.PackSlipItemNumber
            Me.Description = Item.PackSlipItemDescription
            ' CInt rounds any fractional quantity to the nearest integer, with ties going to the
            ' even number, so 2.5 becomes 2 and 3.5 becomes 4.
            Me.QtyOrdered = CInt(Item.LineItem.QtyOrdered)
            Me.QtyShip = CInt(Item.QtyShipped)
            Me.QtyBackOrdered = Item.TotalQtyBackOrder()
            Me.ExtCmnt = Item.ExtCmnt
        End Sub
    End Class

    Public Class PackingSlip
        Sub New()

        End Sub

        Public Property ShipDate As DateTime
        Public Property CustomerNumber As String
        Public Property OrderNumber As String
        Public Property BillTo As String
        Public Property ShipTo As String
        Public Property CustomerPONo As String
        Public Property ShipVia As String
        Public Property OrderComplete As Boolean
        Public Property GenericPackSlip As Boolean
        ''' <summary>
        ''' The constructor does not create this list, so it stays Nothing until a caller assigns
        ''' one.
        ''' </summary>
        Public Property LineItems As List(Of PackListLineItem)


    End Class

End Namespace
