Imports System.Runtime.Serialization

Namespace RenleTro.GalaxyTrack.FenvoVia.Core
    ''' <summary>
    ''' ErrCode defaults to None (zero). CoreClientControl.Invoke sets CommunicationError when the
    ''' call fails or no answer comes back. Its worker treats CommunicationError on Authenticate as
    ''' the connection going down again.
    ''' </summary>
    Public Enum ErrorCode
        None = 0
        CommunicationError
        InvalidRequest
        NotAuthenticated
        NotFound
        OrderOnHold
        OrderLocked
        ConcurrencyViolation
    End Enum

    ''' <summary>
    ''' The result of every Core call. ErrMsg is never Nothing: empty on success, the reason on failure.
    ''' </summary>
    <DataContract>
    Public Class CoreResponse
        ''' <summary>
        ''' The initializer covers a response built locally. DataContractSerializer runs no
        ''' constructors or field initializers, so after deserialization this field can be Nothing
        ''' when the service sends no ErrMsg.
        ''' </summary>
        Private _errMsg As String = ""

        <DataMember> Public Property IsError As Boolean
        <DataMember> Public Property ErrCode As ErrorCode

        <DataMember>
        Public Property ErrMsg As String
            Get
                ' This turns a Nothing from either path into "", so callers can use ErrMsg without
                ' a null check.
                Return If(_errMsg, "")
            End Get
            Set(value As String)
                _errMsg = value
            End Set
        End Property

        ''' <summary>Marks the response as failed with the given code and reason.</summary>
        Public Sub SetError(code As ErrorCode, message As String)
            ' IsError, not ErrCode, is what Invoke turns into each call's True or False result.
            IsError = True
            ErrCode = code
            ErrMsg = message
        End Sub
    End Class

    <DataContract>
    Public Class CoreAuthResponse
        Inherits CoreResponse
    End Class

    <DataContract>
    Public Class UserListResponse
        Inherits CoreResponse
        ''' <summary>
        ''' The empty list is only guaranteed for a response built here, for example one that Invoke
        ''' creates on failure.
        ''' </summary>
        <DataMember> Public Property UserList As New List(Of UserRecord)
    End Class

    <DataContract>
    Public Class ItemResponse
        Inherits CoreResponse
        <DataMember> Public Property ItemId As String
        <DataMember> Public Property ShortDesc As String
        ''' <summary>Units of the item in one scan of this UPC (12 for a case of twelve).</summary>
        <DataMember> Public Property ConversionFactor As Double = 1
    End Class

    <DataContract>
    Public Class CartResponse
        Inherits CoreResponse
        <DataMember> Public Property Cart As GalaxyCart
    End Class

    <DataContract>
    Public Class HoldStatusResponse
        Inherits CoreResponse
        <DataMember> Public Property TranNo As String
        <DataMember> Public Property OnHold As Boolean
        <DataMember> Public Property HoldReason As String
    End Class

    <DataContract>
    Public Class GalaxyOrderResponse
        Inherits CoreResponse
        <DataMember> Public Property Order As GalaxyOrder
    End Class

    <DataContract>
    Public Class BillToShipToAddressResponse
        Inherits CoreResponse
        <DataMember> Public Property BillToAddress As Address
        <DataMember> Public Property ShipToAddress As Address
    End Class
End Namespace
