Imports System.Runtime.Serialization

Namespace RenleTro.GalaxyTrack.FenvoVia.Core
    ''' <summary>
    ''' Returned in a UserListResponse, and the logged-in record is kept in
    ''' CoreClientControl.UsrRecord across reconnects.
    ''' </summary>
    <DataContract>
    Public Class UserRecord
        <DataMember> Public Property UserID As Integer
        <DataMember> Public Property UserName As String
        ''' <summary>The PIN as the login hashes it: HMAC-SHA256, Base64.</summary>
        <DataMember> Public Property UserPin As String
        <DataMember> Public Property Active As Boolean

        ''' <summary>
        ''' A user named Ann with ID 7 prints as "Ann (7)".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0} ({1})", UserName, UserID)
        End Function
    End Class

    ''' <summary>One entry of the Core activity log.</summary>
    <DataContract>
    Public Class UserActivity
        ''' <summary>
        ''' DataContractSerializer sends these values by member name, so renaming one changes what
        ''' the service receives.
        ''' </summary>
        Public Enum ActivityType
            Login
            LoginFailed
            Logout
            User_Cart_ScanBegin
            SO_Pack_ScanStarted
            SO_Pack_ScanAccept
            PackCancelled
            PackCompleted
            PackSlipPrinted
            PackSlipReprinted
        End Enum

        <DataMember> Public Property Activity As ActivityType
        <DataMember> Public Property UserID As Integer
        <DataMember> Public Property SalesOrderNo As String
        <DataMember> Public Property CustID As String
        <DataMember> Public Property Details As String
        <DataMember> Public Property ActivityTime As DateTime

        ''' <summary>
        ''' Omitted text arguments become "", not Nothing, so a logged entry carries empty fields.
        ''' </summary>
        Public Sub New(activity As ActivityType, userId As Integer, Optional salesOrderNo As String = "", Optional custId As String = "", Optional details As String = "")
            Me.Activity = activity
            Me.UserID = userId
            Me.SalesOrderNo = salesOrderNo
            Me.CustID = custId
            Me.Details = details
            ' The entry is stamped with local time when it is created, not when Core receives it.
            ActivityTime = DateTime.Now
        End Sub

        Public Overrides Function ToString() As String
            ' The output is one tab-separated line: the timestamp, then the activity's name, user
            ' ID, order number, customer and details.
            Return String.Join(vbTab, ActivityTime.ToString("yyyy-MM-dd HH:mm:ss"), Activity, UserID, SalesOrderNo, CustID, Details)
        End Function
    End Class
End Namespace
