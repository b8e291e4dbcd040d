Imports DevExpress.XtraEditors
Imports RenleTro.GalaxyTrack.FenvoVia.Core
Imports RenleTro.Utility

Namespace FenvoVia.PackandShip
''' <summary>
''' A user-login control that shows active users as tiles, lets the operator pick one, and checks a
''' PIN typed on an embedded pin pad against that user's stored UserPin. SetUserList loads the users
''' and rebuilds the tiles. Clicking a tile sets mSelectedUser and shows the pin pad, and an entered
''' PIN then raises UserLoginAttempted with the match result. The OK and Cancel properties share
''' mHidingPinPad, so the pin pad grows into their space only while both buttons are hidden.
''' </summary>
Public Class UserLogin

    Private mUserList As New List(Of UserRecord)
    Private mSelectedUser As UserRecord = Nothing

    Public Delegate Sub UserLoginAttemptedDelegate(ByVal Sender As Control, ByVal Success As Boolean)

    Public Event UserLoginAttempted As UserLoginAttemptedDelegate
    Public Event PinEntered As PinPad.PinEnteredEventHandler

    ''' <summary>
    ''' Tracks whether PinPad1 currently carries the extra 77 pixels, so each enlargement is undone
    ''' exactly once and the height never drifts.
    ''' </summary>
    Private mHidingPinPad As Boolean = False
    Private mShowCancel As Boolean = True
    Private mShowOK As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblUserName.Text = ""
        RefreshList()

    End Sub

    ''' <summary>
    ''' The caller's entries are copied into the control's own list, and passing Nothing leaves it
    ''' empty. The tiles are rebuilt straight away.
    ''' </summary>
    Public Sub SetUserList(ByVal List As List(Of UserRecord))
        mUserList.Clear()

        If List IsNot Nothing Then
            mUserList.AddRange(List)
        End If

        RefreshList()
    End Sub

    Public Sub ClearSelected()
        mSelectedUser = Nothing
        ShowSelectedUser(mSelectedUser)
        tcUserList.SelectedItem = Nothing
    End Sub


    Public Property ShowCancelButton As Boolean
        Get
            Return mShowCancel
        End Get
        Set(value As Boolean)

            If mShowCancel = value Then Exit Property

            mShowCancel = value

            Cancel_Button.Visible = value

            ' For example, with both buttons shown, hiding Cancel changes nothing because OK is
            ' still visible. Hiding OK as well adds 77 and sets the flag. Showing either button
            ' again removes the 77 and clears the flag, and showing the other one afterwards
            ' leaves the height alone.
            If mHidingPinPad Then
                If mShowCancel Then
                    PinPad1.Height -= 77
                    mHidingPinPad = False
                End If
            Else
                If Not mShowCancel And Not mShowOK Then
                    PinPad1.Height += 77
                    mHidingPinPad = True
                End If
            End If

        End Set
    End Property

    Public Property ShowOKButton As Boolean
        Get
            Return mShowOK
        End Get
        Set(value As Boolean)

            If mShowOK = value Then Exit Property

            mShowOK = value

            OK_Button.Visible = value

            If mHidingPinPad Then
                If mShowOK Then
                    PinPad1.Height -= 77
                    mHidingPinPad = False
                End If
            Else
                If Not mShowCancel And Not mShowOK Then
                    PinPad1.Height += 77
                    mHidingPinPad = True
                End If
            End If

        End Set
    End Property


    Public ReadOnly Property SelectedUser As UserRecord
        Get
            Return mSelectedUser
        End Get
    End Property

    Private Sub PinPad1_PinEntered(ByVal sender As Object, ByVal e As PinPad.PinEnteredEventArgs) Handles PinPad1.PinEntered
        ' PinEntered is passed on before any check and even when no user is selected. In that case
        ' no login attempt is raised, but the pin is still cleared.
        RaiseEvent PinEntered(sender, e)
        ' The typed PIN is transformed with the configured PinHashKey and compared as a string
        ' with the stored UserPin, so both values must come from the same routine and key.
        Dim pin As String = RenleTro.Utility.Security.EncryptStringHMACSHA256AsBase64(e.Pin, App.Configuration.PinHashKey)
        'Check for pin/user match
        If mSelectedUser IsNot Nothing Then
            If mSelectedUser.UserPin = pin Then
                RaiseEvent UserLoginAttempted(Me, True)
            Else
                RaiseEvent UserLoginAttempted(Me, False)
            End If
        End If

        PinPad1.ClearPin()
    End Sub

    ''' <summary>
    ''' Linear search that returns the first user with a matching UserID, or Nothing. It searches
    ''' inactive users too, although only active users get tiles.
    ''' </summary>
    Private Function FindUserById(ByVal ID As Integer) As UserRecord
        For Each User As UserRecord In mUserList
            If User.UserID = ID Then Return User
        Next
        Return Nothing
    End Function

#Region "UserList Tile View"
    Private Sub RefreshList()
        SuspendLayout()
        tgUserList.Items.Clear()

        For Each User As UserRecord In mUserList
            ' Inactive users stay in mUserList but get no tile, so they cannot be selected by
            ' clicking.
            If User.Active Then
                tgUserList.Items.Add(CreateUserTile(User))
            End If
        Next
        ResumeLayout()
    End Sub

    Private Function CreateUserTile(ByVal User As UserRecord) As TileItem
        Dim elImage As TileItemElement = New TileItemElement()
        elImage.Image = My.Resources.UserManagment
        elImage.ImageAlignment = TileItemContentAlignment.TopCenter
        elImage.Text = ""

        Dim elText As TileItemElement = New TileItemElement()
        elText.Text = User.UserName
        elText.TextAlignment = TileItemContentAlignment.BottomCenter


        Dim ti As TileItem = New TileItem()
        ti.Elements.Add(elImage)
        ti.Elements.Add(elText)
        ' The tile Id carries the UserID, and the click handler uses it to map the tile back
        ' through FindUserById.
        ti.Id = User.UserID
        ti.ItemSize = TileItemSize.Wide
        ti.Name = User.UserName

        Return ti
    End Function

    Private Sub tcUserList_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.TileItemEventArgs) Handles tcUserList.ItemClick
        mSelectedUser = FindUserById(e.Item.Id)
        ShowSelectedUser(mSelectedUser)
    End Sub

    ''' <summary>
    ''' Reads mSelectedUser rather than the User argument, so callers must set the field first.
    ''' Clearing the pin drops any digits typed for a previous user, and with no selection the pin
    ''' pad is hidden so no PIN can be entered.
    ''' </summary>
    Private Sub ShowSelectedUser(ByVal User As UserRecord)

        PinPad1.ClearPin()

        If mSelectedUser Is Nothing Then
            lblUserName.Text = ""
            PinPad1.Visible = False
        Else
            lblUserName.Text = mSelectedUser.UserName
            PinPad1.Visible = True
        End If

    End Sub


#End Region

End Class
End Namespace
