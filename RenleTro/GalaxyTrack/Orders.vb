Imports System.Runtime.Serialization

Namespace RenleTro.GalaxyTrack.FenvoVia.Core
    ''' <summary>A sales order's shipment as it is handed out for packing.</summary>
    <DataContract>
    Public Class GalaxyOrder
        <DataMember> Public Property SalesOrder As SalesOrder
        <DataMember> Public Property Shipment As Shipment
        <DataMember> Public Property CartList As New List(Of GalaxyCart)
        ''' <summary>File name of the order's work instructions (STAT and RUSH orders), or empty.</summary>
        <DataMember> Public Property WorkInstructionsFile As String
        ''' <summary>Core's revision of the order when it was read; an update from an older one is refused.</summary>
        <DataMember> Public Property Revision As Integer

        Public Function WorkInstructionsFileName() As String
            Return If(WorkInstructionsFile, "")
        End Function
    End Class

    <DataContract>
    Public Class SalesOrder
        Public Enum ePriority
            Normal
            RUSH
            STAT
        End Enum

        <DataMember> Public Property SOKey As Integer
        ''' <summary>The order number as Core keeps it, zero-padded to ten digits.</summary>
        <DataMember> Public Property TranNo As String
        <DataMember> Public Property CustID As String
        <DataMember> Public Property CustName As String
        <DataMember> Public Property CustPONo As String
        <DataMember> Public Property ShipMethodId As String
        <DataMember> Public Property ShipToCity As String
        <DataMember> Public Property ShipToState As String
        <DataMember> Public Property ShipPriority As ePriority
        <DataMember> Public Property TranCmnt As String
        <DataMember> Public Property Comments As New List(Of String)
        <DataMember> Public Property GenericPackSlip As Boolean

        ''' <summary>The order number without its leading zeros.</summary>
        Public ReadOnly Property Formatted_SalesOrderNo As String
            Get
                Dim no As String = If(TranNo, "").Trim().TrimStart("0"c)
                Return If(no = "" AndAlso Not String.IsNullOrEmpty(TranNo), "0", no)
            End Get
        End Property

        Public ReadOnly Property Formatted_ShipToCityState As String
            Get
                Return JoinFilled(", ", ShipToCity, ShipToState)
            End Get
        End Property

        Public Function CommentsAsString() As String
            If Comments Is Nothing Then Return ""
            Return String.Join(Environment.NewLine, Comments)
        End Function
    End Class

    ''' <summary>The sales order line a shipment row ships from.</summary>
    <DataContract>
    Public Class SalesOrderLine
        <DataMember> Public Property QtyOrdered As Double
    End Class

    <DataContract>
    Public Class GalaxyCart
        <DataMember> Public Property CartId As String
        ''' <summary>The shipment the cart holds; 0 when the cart holds none.</summary>
        <DataMember> Public Property ShipKey As Integer
        <DataMember> Public Property SOKey As Integer
        ''' <summary>Set at the station once the cart has been scanned for the open order.</summary>
        Public Property CartScanned As Boolean

        Public ReadOnly Property IvcHdx_IvcHdxId As String
            Get
                Return CartId
            End Get
        End Property

        Public ReadOnly Property CartBack As Boolean
            Get
                Return CartScanned
            End Get
        End Property
    End Class

    <DataContract>
    Public Class GalaxyItem
        <DataMember> Public Property ItemID As String
        <DataMember> Public Property ShortDesc As String
        ''' <summary>The single unit's UPC in GTIN-14 form.</summary>
        <DataMember> Public Property UPCCode As String
    End Class

    ''' <summary>Which quantities a completeness check looks at.</summary>
    Public Enum ShipmentType
        ''' <summary>The pack of the shipment: what was packed against what is to ship.</summary>
        Pack
        ''' <summary>A row of the packing list: whether anything is left to pack on it.</summary>
        PackingList
    End Enum

    ''' <summary>One row of a shipment: an item, from one bin, for one sales order line.</summary>
    <DataContract>
    Public Class GalaxyShipmentItem
        Inherits GalaxyItem

        Private _loadedQtyPacked As Double

        <DataMember> Public Property ShipLineKey As Integer
        <DataMember> Public Property Bin As String
        <DataMember> Public Property QtyOnHand As Double
        <DataMember> Public Property CarCode As String
        ''' <summary>The quantity this shipment is to ship (what was picked).</summary>
        <DataMember> Public Property QtyToShip As Double
        <DataMember> Public Property QtyPacked As Double
        <DataMember> Public Property QtyShipped As Double
        <DataMember> Public Property ExtCmnt As String
        <DataMember> Public Property LineItem As SalesOrderLine

        ''' <summary>What is left to pack; it falls as QtyPacked rises.</summary>
        Public ReadOnly Property QtyToPack As Double
            Get
                Return QtyToShip - QtyPacked
            End Get
        End Property

        Public ReadOnly Property PackSlipItemNumber As String
            Get
                Return ItemID
            End Get
        End Property

        Public ReadOnly Property PackSlipItemDescription As String
            Get
                Return ShortDesc
            End Get
        End Property

        Public ReadOnly Property Pack_ItemId As String
            Get
                Return ItemID
            End Get
        End Property

        Public ReadOnly Property Pack_UPCCode As String
            Get
                Return UPCCode
            End Get
        End Property

        Public ReadOnly Property Pack_ItemDesc As String
            Get
                Return ShortDesc
            End Get
        End Property

        Public ReadOnly Property Pack_Bin As String
            Get
                Return Bin
            End Get
        End Property

        Public ReadOnly Property Pack_StockOH As Double
            Get
                Return QtyOnHand
            End Get
        End Property

        Public ReadOnly Property Pack_QtyPicked As Double
            Get
                Return QtyPacked
            End Get
        End Property

        ''' <summary>
        ''' For the pack, the row must hold exactly what is to ship (an over-pack is not complete);
        ''' for the packing list, nothing may be left to pack.
        ''' </summary>
        Public Function IsComplete(type As ShipmentType) As Boolean
            If type = ShipmentType.Pack Then Return QtyPacked = QtyToShip
            Return QtyToPack <= 0
        End Function

        ''' <summary>True when the packed quantity differs from the one Core handed out.</summary>
        Public Function HasChanged() As Boolean
            Return QtyPacked <> _loadedQtyPacked
        End Function

        ''' <summary>What the sales order line still lacks after this shipment ships.</summary>
        Public Function TotalQtyBackOrder() As Integer
            If LineItem Is Nothing Then Return CInt(Math.Max(0, QtyToShip - QtyShipped))
            Return CInt(Math.Max(0, LineItem.QtyOrdered - QtyShipped))
        End Function

        <OnDeserialized>
        Private Sub OnDeserialized(context As StreamingContext)
            _loadedQtyPacked = QtyPacked
        End Sub

        Public Overrides Function ToString() As String
            Return String.Format("{0} bin {1}: packed {2} of {3}", ItemID, Bin, QtyPacked, QtyToShip)
        End Function
    End Class

    <DataContract>
    Public Class Shipment
        <DataMember> Public Property ShipKey As Integer
        <DataMember> Public Property Items As New List(Of GalaxyShipmentItem)

        Public Function HasChanged(type As ShipmentType) As Boolean
            Return Items.Any(Function(i) i.HasChanged())
        End Function

        Public Function IsComplete(type As ShipmentType) As Boolean
            Return Items.Count > 0 AndAlso Items.All(Function(i) i.IsComplete(type))
        End Function

        ''' <summary>True when no line of the order is left on back order once this shipment ships.</summary>
        Public Function IsOrderComplete() As Boolean
            Return Items.All(Function(i) i.TotalQtyBackOrder() = 0)
        End Function
    End Class

    <DataContract>
    Public Class Address
        <DataMember> Public Property Name As String
        <DataMember> Public Property Line1 As String
        <DataMember> Public Property Line2 As String
        <DataMember> Public Property City As String
        <DataMember> Public Property State As String
        <DataMember> Public Property PostalCode As String
        <DataMember> Public Property Country As String

        ''' <summary>The address as printed on a slip, one part per line, empty parts left out.</summary>
        Public Function GetFormattedAddress() As String
            Dim cityLine As String = JoinFilled(" ", JoinFilled(", ", City, State), PostalCode)
            Return JoinFilled(Environment.NewLine, Name, Line1, Line2, cityLine, Country)
        End Function
    End Class

    Friend Module Formatting
        ''' <summary>The parts that are not blank, joined with the separator.</summary>
        Friend Function JoinFilled(separator As String, ParamArray parts() As String) As String
            Return String.Join(separator, parts.Where(Function(s) Not String.IsNullOrWhiteSpace(s)))
        End Function
    End Module
End Namespace
