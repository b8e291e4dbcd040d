Imports System.ServiceModel

Namespace RenleTro.GalaxyTrack.FenvoVia.Core
    ''' <summary>
    ''' The Core service's contract. Every operation answers with a response whose IsError and
    ''' ErrMsg say how it went; the station ID names the calling packing station.
    ''' </summary>
    <ServiceContract>
    Public Interface ICoreService
        ''' <summary>Answers when the service is reachable.</summary>
        <OperationContract> Function Ping() As CoreResponse
        <OperationContract> Function Authenticate(stationId As String) As CoreAuthResponse
        <OperationContract> Function GetUsers() As UserListResponse
        ''' <summary>Looks an item up by a UPC in GTIN-14 form.</summary>
        <OperationContract> Function LookupItemByUPC(upc As String) As ItemResponse
        <OperationContract> Function LookupCartbyCartId(cartId As String) As CartResponse
        <OperationContract> Function CheckOrderHoldStatus(soKey As Integer) As HoldStatusResponse
        ''' <summary>Hands the shipment's order out to the station for packing.</summary>
        <OperationContract> Function SelectSalesOrderForPacking(stationId As String, shipKey As Integer) As GalaxyOrderResponse
        ''' <summary>Gives the order back untouched.</summary>
        <OperationContract> Function CancelPackOrder(stationId As String, order As GalaxyOrder) As CoreResponse
        <OperationContract> Function GetBillToShipToAddressBySalesOrderNo(tranNo As String) As BillToShipToAddressResponse
        ''' <summary>Stores the packed and shipped quantities and gives the order back.</summary>
        <OperationContract> Function UpdatePackOrder(stationId As String, order As GalaxyOrder) As CoreResponse
        <OperationContract> Function LogUserActivity(stationId As String, activity As UserActivity) As CoreResponse
    End Interface
End Namespace
