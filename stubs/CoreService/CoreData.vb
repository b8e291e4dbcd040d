' STAND-IN of the company's Core service (see Program.vb): not the Core service itself.
Imports System.IO
Imports System.Xml.Serialization
Imports RenleTro.GalaxyTrack.FenvoVia.Core

Namespace CoreStandIn
    ''' <summary>What the stand-in knows, read from CoreData.xml through the Core model's own classes.</summary>
    <XmlRoot("CoreData")>
    Public Class CoreData
        Public Property Users As New List(Of UserRecord)
        Public Property Upcs As New List(Of UpcRecord)
        Public Property Carts As New List(Of GalaxyCart)
        Public Property Orders As New List(Of OrderRecord)

        Public Shared Function Load(dataFile As String) As CoreData
            Using stream As FileStream = File.OpenRead(dataFile)
                Return DirectCast(New XmlSerializer(GetType(CoreData)).Deserialize(stream), CoreData)
            End Using
        End Function
    End Class

    ''' <summary>A UPC (GTIN-14) of an item and how many units one scan of it holds.</summary>
    Public Class UpcRecord
        Public Property Upc As String
        Public Property ItemId As String
        Public Property ShortDesc As String
        Public Property ConversionFactor As Double = 1
    End Class

    ''' <summary>An order with what Core keeps beside it: hold, addresses, and the station packing it.</summary>
    Public Class OrderRecord
        Public Property Order As GalaxyOrder
        ''' <summary>Empty when the order is not on hold.</summary>
        Public Property HoldReason As String = ""
        Public Property BillTo As Address
        Public Property ShipTo As Address
        <XmlIgnore> Public Property PackingStation As String = ""
    End Class
End Namespace
