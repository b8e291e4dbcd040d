Namespace FenvoVia.PackandShip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserLogin
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TileItemElement1 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement2 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement3 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement4 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement5 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement6 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement7 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Dim TileItemElement8 As DevExpress.XtraEditors.TileItemElement = New DevExpress.XtraEditors.TileItemElement()
        Me.tcUserList = New DevExpress.XtraEditors.TileControl()
        Me.tgUserList = New DevExpress.XtraEditors.TileGroup()
        Me.TileItem1 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem2 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem4 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem5 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem6 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem7 = New DevExpress.XtraEditors.TileItem()
        Me.TileItem8 = New DevExpress.XtraEditors.TileItem()
        Me.lblUserName = New DevExpress.XtraEditors.LabelControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New DevExpress.XtraEditors.SimpleButton()
        Me.Cancel_Button = New DevExpress.XtraEditors.SimpleButton()
        Me.PinPad1 = New FenvoVia.PackandShip.PinPad()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcUserList
        '
        Me.tcUserList.AllowDrag = False
        Me.tcUserList.AllowSelectedItem = True
        Me.tcUserList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tcUserList.AppearanceItem.Normal.BackColor = System.Drawing.Color.CornflowerBlue
        Me.tcUserList.AppearanceItem.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tcUserList.AppearanceItem.Normal.Options.UseBackColor = True
        Me.tcUserList.AppearanceItem.Normal.Options.UseFont = True
        Me.tcUserList.AppearanceItem.Selected.BackColor = System.Drawing.Color.Cornsilk
        Me.tcUserList.AppearanceItem.Selected.BackColor2 = System.Drawing.Color.CornflowerBlue
        Me.tcUserList.AppearanceItem.Selected.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.tcUserList.AppearanceItem.Selected.Options.UseBackColor = True
        Me.tcUserList.Groups.Add(Me.tgUserList)
        Me.tcUserList.IndentBetweenItems = 15
        Me.tcUserList.Location = New System.Drawing.Point(3, 3)
        Me.tcUserList.MaxId = 9
        Me.tcUserList.Name = "tcUserList"
        Me.tcUserList.Padding = New System.Windows.Forms.Padding(21)
        Me.tcUserList.Size = New System.Drawing.Size(921, 715)
        Me.tcUserList.TabIndex = 1
        Me.tcUserList.Text = "TileControl1"
        '
        'tgUserList
        '
        Me.tgUserList.Items.Add(Me.TileItem1)
        Me.tgUserList.Items.Add(Me.TileItem2)
        Me.tgUserList.Items.Add(Me.TileItem4)
        Me.tgUserList.Items.Add(Me.TileItem5)
        Me.tgUserList.Items.Add(Me.TileItem6)
        Me.tgUserList.Items.Add(Me.TileItem7)
        Me.tgUserList.Items.Add(Me.TileItem8)
        Me.tgUserList.Name = "tgUserList"
        Me.tgUserList.Text = "Name"
        '
        'TileItem1
        '
        Me.TileItem1.AppearanceItem.Selected.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TileItem1.AppearanceItem.Selected.BackColor2 = System.Drawing.Color.Gray
        Me.TileItem1.AppearanceItem.Selected.Options.UseBackColor = True
        TileItemElement1.ImageOptions.Image = Global.My.Resources.Resources.UserManagment
        TileItemElement1.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.TopCenter
        TileItemElement1.Text = ""
        TileItemElement2.Text = "UserName"
        TileItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.BottomCenter
        Me.TileItem1.Elements.Add(TileItemElement1)
        Me.TileItem1.Elements.Add(TileItemElement2)
        Me.TileItem1.Id = 0
        Me.TileItem1.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem1.Name = "TileItem1"
        '
        'TileItem2
        '
        TileItemElement3.Text = "TileItem2"
        Me.TileItem2.Elements.Add(TileItemElement3)
        Me.TileItem2.Id = 3
        Me.TileItem2.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem2.Name = "TileItem2"
        '
        'TileItem4
        '
        TileItemElement4.Text = "TileItem4"
        Me.TileItem4.Elements.Add(TileItemElement4)
        Me.TileItem4.Id = 4
        Me.TileItem4.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem4.Name = "TileItem4"
        '
        'TileItem5
        '
        TileItemElement5.Text = "TileItem5"
        Me.TileItem5.Elements.Add(TileItemElement5)
        Me.TileItem5.Id = 5
        Me.TileItem5.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem5.Name = "TileItem5"
        '
        'TileItem6
        '
        TileItemElement6.Text = "TileItem6"
        Me.TileItem6.Elements.Add(TileItemElement6)
        Me.TileItem6.Id = 6
        Me.TileItem6.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem6.Name = "TileItem6"
        '
        'TileItem7
        '
        TileItemElement7.Text = "TileItem7"
        Me.TileItem7.Elements.Add(TileItemElement7)
        Me.TileItem7.Id = 7
        Me.TileItem7.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem7.Name = "TileItem7"
        '
        'TileItem8
        '
        TileItemElement8.Text = "TileItem8"
        Me.TileItem8.Elements.Add(TileItemElement8)
        Me.TileItem8.Id = 8
        Me.TileItem8.ItemSize = DevExpress.XtraEditors.TileItemSize.Wide
        Me.TileItem8.Name = "TileItem8"
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Appearance.Options.UseFont = True
        Me.lblUserName.Appearance.Options.UseTextOptions = True
        Me.lblUserName.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblUserName.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblUserName.Location = New System.Drawing.Point(930, 3)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(417, 75)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "username1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(943, 638)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(390, 71)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.Appearance.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Appearance.Options.UseFont = True
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OK_Button.Location = New System.Drawing.Point(200, 5)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(185, 61)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Appearance.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Appearance.Options.UseFont = True
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Cancel_Button.Location = New System.Drawing.Point(5, 5)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(185, 61)
        Me.Cancel_Button.TabIndex = 0
        Me.Cancel_Button.Text = "Cancel"
        '
        'PinPad1
        '
        Me.PinPad1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PinPad1.Location = New System.Drawing.Point(930, 84)
        Me.PinPad1.Name = "PinPad1"
        Me.PinPad1.Size = New System.Drawing.Size(417, 548)
        Me.PinPad1.TabIndex = 0
        '
        'UserLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PinPad1)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.tcUserList)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UserLogin"
        Me.Size = New System.Drawing.Size(1350, 721)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PinPad1 As PinPad
    Friend WithEvents tcUserList As DevExpress.XtraEditors.TileControl
    Friend WithEvents tgUserList As DevExpress.XtraEditors.TileGroup
    Friend WithEvents TileItem1 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem2 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem4 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem5 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem6 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem7 As DevExpress.XtraEditors.TileItem
    Friend WithEvents TileItem8 As DevExpress.XtraEditors.TileItem
    Friend WithEvents lblUserName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Cancel_Button As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
