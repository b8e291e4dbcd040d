Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.Svg
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace FenvoVia.PackandShip
Partial Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim Code128Generator1 As DevExpress.XtraPrinting.BarCode.Code128Generator = New DevExpress.XtraPrinting.BarCode.Code128Generator
        Dim StyleFormatCondition1 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition
        Dim GridFormatRule3 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule
        Dim FormatConditionRuleExpression3 As DevExpress.XtraEditors.FormatConditionRuleExpression = New DevExpress.XtraEditors.FormatConditionRuleExpression
        Dim GridFormatRule4 As DevExpress.XtraGrid.GridFormatRule = New DevExpress.XtraGrid.GridFormatRule
        Dim FormatConditionRuleValue4 As DevExpress.XtraEditors.FormatConditionRuleValue = New DevExpress.XtraEditors.FormatConditionRuleValue
        Dim DataMatrixGenerator3 As DevExpress.XtraPrinting.BarCode.DataMatrixGenerator = New DevExpress.XtraPrinting.BarCode.DataMatrixGenerator
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcQtyPicked = New DevExpress.XtraGrid.Columns.GridColumn
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl
        Me.tabInit = New DevExpress.XtraTab.XtraTabPage
        Me.lblActivationKey = New DevExpress.XtraEditors.LabelControl
        Me.ProgressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel
        Me.Button1 = New System.Windows.Forms.Button
        Me.tabUserLogin = New DevExpress.XtraTab.XtraTabPage
        Me.Button2 = New System.Windows.Forms.Button
        Me.UserLogin1 = New UserLogin
        Me.tabBarcode = New DevExpress.XtraTab.XtraTabPage
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl
        Me.picPairingBarcode = New DevExpress.XtraEditors.PictureEdit
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.bsiCoreStatus = New DevExpress.XtraBars.BarStaticItem
        Me.bsiBarcodeStatus = New DevExpress.XtraBars.BarStaticItem
        Me.bsiUser = New DevExpress.XtraBars.BarStaticItem
        Me.bsiVersion = New DevExpress.XtraBars.BarStaticItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.Button3 = New System.Windows.Forms.Button
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl
        Me.bcContinue = New DevExpress.XtraEditors.BarCodeControl
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.tabOpenSO = New DevExpress.XtraTab.XtraTabPage
        Me.btnPairBarcode = New DevExpress.XtraEditors.SimpleButton
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl
        Me.btnOpenSORefresh = New System.Windows.Forms.Button
        Me.btnLogOut = New System.Windows.Forms.Button
        Me.tabPackOrder = New DevExpress.XtraTab.XtraTabPage
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl
        Me.btnProcessPack = New System.Windows.Forms.Button
        Me.lblPackOrderSalesOrder = New DevExpress.XtraEditors.LabelControl
        Me.lblPackOrderShipVia = New DevExpress.XtraEditors.LabelControl
        Me.lblPackOrderCustomer = New DevExpress.XtraEditors.LabelControl
        Me.btnNotes = New DevExpress.XtraEditors.SimpleButton
        Me.btnInstructions = New DevExpress.XtraEditors.SimpleButton
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.lblPackOrderCustPO = New DevExpress.XtraLayout.SimpleLabelItem
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.lciInstructions = New DevExpress.XtraLayout.LayoutControlItem
        Me.lblShipToOrder = New DevExpress.XtraLayout.SimpleLabelItem
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl
        Me.lblTranCmnt = New DevExpress.XtraEditors.LabelControl
        Me.gcCarts = New DevExpress.XtraGrid.GridControl
        Me.gvwCarts = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPackOrder = New DevExpress.XtraGrid.GridControl
        Me.gvwPackOrder = New DevExpress.XtraGrid.Views.Grid.GridView
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPacking_ItemId = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.gcPacking_UPC = New DevExpress.XtraGrid.Columns.GridColumn
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn
        Me.tabProcessPack = New DevExpress.XtraTab.XtraTabPage
        Me.btnProcessBack = New System.Windows.Forms.Button
        Me.btnCompletePack = New System.Windows.Forms.Button
        Me.btnCancelPack = New System.Windows.Forms.Button
        Me.lblProcessStatus = New DevExpress.XtraEditors.LabelControl
        Me.tabPackSlip = New DevExpress.XtraTab.XtraTabPage
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl
        Me.barSalesOrderNo = New DevExpress.XtraEditors.BarCodeControl
        Me.lblPackSlipShipVia = New DevExpress.XtraEditors.LabelControl
        Me.lblPackSlipCustomer = New DevExpress.XtraEditors.LabelControl
        Me.lblPackSlipSalesOrder = New DevExpress.XtraEditors.LabelControl
        Me.btnReprintPackSlip = New System.Windows.Forms.Button
        Me.btnFinishPack = New System.Windows.Forms.Button
        Me.btnPackSlipNotes = New DevExpress.XtraEditors.SimpleButton
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem
        Me.tabComments = New DevExpress.XtraTab.XtraTabPage
        Me.recComments = New DevExpress.XtraRichEdit.RichEditControl
        Me.btnCommentsContinue = New System.Windows.Forms.Button
        Me.tabPDFViewer = New DevExpress.XtraTab.XtraTabPage
        Me.btnPDFViewerBACK = New System.Windows.Forms.Button
        Me.PdfViewer1 = New DevExpress.XtraPdfViewer.PdfViewer
        Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem
        Me._pdfBackTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.tabInit.SuspendLayout()
        Me.tabUserLogin.SuspendLayout()
        Me.tabBarcode.SuspendLayout()
        CType(Me.picPairingBarcode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOpenSO.SuspendLayout()
        Me.tabPackOrder.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPackOrderCustPO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciInstructions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblShipToOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.gcCarts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwCarts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcPackOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvwPackOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProcessPack.SuspendLayout()
        Me.tabPackSlip.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabComments.SuspendLayout()
        Me.tabPDFViewer.SuspendLayout()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "ASN No."
        Me.GridColumn1.FieldName = "IvcHdx_IvcHdxId"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        '
        'GridColumn2
        '
        Me.GridColumn2.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn2.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn2.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn2.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn2.Caption = "Qty Req'd"
        Me.GridColumn2.DisplayFormat.FormatString = "0"
        Me.GridColumn2.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn2.FieldName = "QtyToShip"
        Me.GridColumn2.Name = "No__to_Pack"
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 0
        Me.GridColumn2.Width = 125
        '
        'gcQtyPicked
        '
        Me.gcQtyPicked.Caption = "Pack Qty"
        Me.gcQtyPicked.FieldName = "Pack_QtyPicked"
        Me.gcQtyPicked.Name = "Pack_QtyPicked"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.XtraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.tabInit
        Me.XtraTabControl1.Size = New System.Drawing.Size(1366, 727)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabInit, Me.tabUserLogin, Me.tabBarcode, Me.tabOpenSO, Me.tabPackOrder, Me.tabProcessPack, Me.tabPackSlip, Me.tabComments, Me.tabPDFViewer})
        '
        'tabInit
        '
        Me.tabInit.Controls.Add(Me.lblActivationKey)
        Me.tabInit.Controls.Add(Me.ProgressPanel1)
        Me.tabInit.Controls.Add(Me.Button1)
        Me.tabInit.Name = "tabInit"
        Me.tabInit.Size = New System.Drawing.Size(1340, 725)
        Me.tabInit.Text = "tabInit"
        '
        'lblActivationKey
        '
        Me.lblActivationKey.Location = New System.Drawing.Point(25, 27)
        Me.lblActivationKey.Name = "lblActivationKey"
        Me.lblActivationKey.Size = New System.Drawing.Size(66, 13)
        Me.lblActivationKey.TabIndex = 5
        Me.lblActivationKey.Text = "LabelControl1"
        '
        'ProgressPanel1
        '
        Me.ProgressPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ProgressPanel1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProgressPanel1.Appearance.Options.UseBackColor = True
        Me.ProgressPanel1.Appearance.Options.UseFont = True
        Me.ProgressPanel1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.ProgressPanel1.AppearanceCaption.Options.UseFont = True
        Me.ProgressPanel1.AppearanceDescription.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ProgressPanel1.AppearanceDescription.Options.UseFont = True
        Me.ProgressPanel1.Location = New System.Drawing.Point(545, 327)
        Me.ProgressPanel1.Name = "ProgressPanel1"
        Me.ProgressPanel1.Size = New System.Drawing.Size(246, 66)
        Me.ProgressPanel1.TabIndex = 4
        Me.ProgressPanel1.Text = "ProgressPanel1"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(3, 662)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 60)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'tabUserLogin
        '
        Me.tabUserLogin.Controls.Add(Me.Button2)
        Me.tabUserLogin.Controls.Add(Me.UserLogin1)
        Me.tabUserLogin.Name = "tabUserLogin"
        Me.tabUserLogin.Size = New System.Drawing.Size(1340, 725)
        Me.tabUserLogin.Text = "tabUserLogin"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(3, 662)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(124, 60)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Close"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'UserLogin1
        '
        Me.UserLogin1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UserLogin1.Location = New System.Drawing.Point(0, 0)
        Me.UserLogin1.Name = "UserLogin1"
        Me.UserLogin1.ShowCancelButton = False
        Me.UserLogin1.ShowOKButton = False
        Me.UserLogin1.Size = New System.Drawing.Size(1340, 652)
        Me.UserLogin1.TabIndex = 0
        '
        'tabBarcode
        '
        Me.tabBarcode.Controls.Add(Me.LabelControl1)
        Me.tabBarcode.Controls.Add(Me.picPairingBarcode)
        Me.tabBarcode.Controls.Add(Me.Button3)
        Me.tabBarcode.Controls.Add(Me.LabelControl2)
        Me.tabBarcode.Controls.Add(Me.bcContinue)
        Me.tabBarcode.Controls.Add(Me.SimpleButton1)
        Me.tabBarcode.Name = "tabBarcode"
        Me.tabBarcode.Size = New System.Drawing.Size(1340, 725)
        Me.tabBarcode.Text = "tabBarcode"
        '
        'LabelControl1
        '
        Me.LabelControl1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl1.Location = New System.Drawing.Point(285, 107)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(770, 94)
        Me.LabelControl1.TabIndex = 7
        Me.LabelControl1.Text = "Your ""Logistics Station"" is currently not paired with a Station.  Please scan the" & _
            " pairing barcode below with a Pair Station barcode to pair this Logistics Statio" & _
            "n with a Station."
        '
        'picPairingBarcode
        '
        Me.picPairingBarcode.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picPairingBarcode.Location = New System.Drawing.Point(430, 230)
        Me.picPairingBarcode.MenuManager = Me.BarManager1
        Me.picPairingBarcode.Name = "picPairingBarcode"
        Me.picPairingBarcode.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Stretch
        Me.picPairingBarcode.Size = New System.Drawing.Size(481, 200)
        Me.picPairingBarcode.TabIndex = 6
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bsiCoreStatus, Me.bsiBarcodeStatus, Me.bsiUser, Me.bsiVersion})
        Me.BarManager1.MaxItemId = 5
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar3
        '
        Me.Bar3.BarAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar3.BarAppearance.Normal.Options.UseFont = True
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bsiCoreStatus), New DevExpress.XtraBars.LinkPersistInfo(Me.bsiBarcodeStatus, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bsiUser, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bsiVersion, True)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'bsiCoreStatus
        '
        Me.bsiCoreStatus.Caption = "Core Database Online"
        Me.bsiCoreStatus.Id = 0
        Me.bsiCoreStatus.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.bsiCoreStatus.ItemAppearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.bsiCoreStatus.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bsiCoreStatus.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bsiCoreStatus.Name = "bsiCoreStatus"
        ToolTipTitleItem4.Text = "Core Database Online"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        Me.bsiCoreStatus.SuperTip = SuperToolTip4
        '
        'bsiBarcodeStatus
        '
        Me.bsiBarcodeStatus.Caption = "Barcode Service Online"
        Me.bsiBarcodeStatus.Id = 1
        Me.bsiBarcodeStatus.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bsiBarcodeStatus.ItemAppearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.bsiBarcodeStatus.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bsiBarcodeStatus.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bsiBarcodeStatus.Name = "bsiBarcodeStatus"
        '
        'bsiUser
        '
        Me.bsiUser.Caption = "User"
        Me.bsiUser.Id = 3
        Me.bsiUser.ItemAppearance.Normal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.bsiUser.ItemAppearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.bsiUser.ItemAppearance.Normal.Options.UseBackColor = True
        Me.bsiUser.ItemAppearance.Normal.Options.UseForeColor = True
        Me.bsiUser.Name = "bsiUser"
        '
        'bsiVersion
        '
        Me.bsiVersion.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.bsiVersion.Caption = "version"
        Me.bsiVersion.Id = 4
        Me.bsiVersion.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bsiVersion.ItemAppearance.Normal.Options.UseFont = True
        Me.bsiVersion.Name = "bsiVersion"
        Me.bsiVersion.Size = New System.Drawing.Size(32, 0)
        Me.bsiVersion.TextAlignment = System.Drawing.StringAlignment.Far
        Me.bsiVersion.Width = 32
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1366, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 732)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1366, 36)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 732)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1366, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 732)
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(3, 662)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(124, 60)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Close"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LabelControl2
        '
        Me.LabelControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseTextOptions = True
        Me.LabelControl2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl2.Location = New System.Drawing.Point(951, 537)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(362, 47)
        Me.LabelControl2.TabIndex = 4
        Me.LabelControl2.Text = "Continue to To Pack"
        '
        'bcContinue
        '
        Me.bcContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bcContinue.Appearance.ForeColor = System.Drawing.Color.Black
        Me.bcContinue.Appearance.Options.UseForeColor = True
        Me.bcContinue.HorizontalAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.bcContinue.Location = New System.Drawing.Point(951, 590)
        Me.bcContinue.Name = "bcContinue"
        Me.bcContinue.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.bcContinue.ShowText = False
        Me.bcContinue.Size = New System.Drawing.Size(362, 113)
        Code128Generator1.CharacterSet = DevExpress.XtraPrinting.BarCode.Code128Charset.CharsetA
        Me.bcContinue.Symbology = Code128Generator1
        Me.bcContinue.TabIndex = 3
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SimpleButton1.Appearance.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SimpleButton1.Appearance.Options.UseFont = True
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.SimpleButton1.Location = New System.Drawing.Point(524, 609)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(274, 113)
        Me.SimpleButton1.TabIndex = 2
        Me.SimpleButton1.Text = "Continue"
        '
        'tabOpenSO
        '
        Me.tabOpenSO.Controls.Add(Me.btnPairBarcode)
        Me.tabOpenSO.Controls.Add(Me.LabelControl3)
        Me.tabOpenSO.Controls.Add(Me.btnOpenSORefresh)
        Me.tabOpenSO.Controls.Add(Me.btnLogOut)
        Me.tabOpenSO.Name = "tabOpenSO"
        Me.tabOpenSO.Size = New System.Drawing.Size(1340, 725)
        Me.tabOpenSO.Text = "tabOpenSO"
        '
        'btnPairBarcode
        '
        Me.btnPairBarcode.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnPairBarcode.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPairBarcode.Appearance.Options.UseFont = True
        Me.btnPairBarcode.AppearanceHovered.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPairBarcode.AppearanceHovered.Options.UseFont = True
        Me.btnPairBarcode.AppearancePressed.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPairBarcode.AppearancePressed.Options.UseFont = True
        Me.btnPairBarcode.ImageOptions.SvgImage = CType(resources.GetObject("btnPairBarcode.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btnPairBarcode.Location = New System.Drawing.Point(583, 682)
        Me.btnPairBarcode.Name = "btnPairBarcode"
        Me.btnPairBarcode.Size = New System.Drawing.Size(175, 40)
        Me.btnPairBarcode.TabIndex = 5
        Me.btnPairBarcode.Text = "Pair Barcode"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Tahoma", 72.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseTextOptions = True
        Me.LabelControl3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl3.Location = New System.Drawing.Point(114, 316)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(1113, 92)
        Me.LabelControl3.TabIndex = 4
        Me.LabelControl3.Text = "To Begin Packing Items" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Refresh List"
        '
        'btnOpenSORefresh
        '
        Me.btnOpenSORefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOpenSORefresh.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenSORefresh.ForeColor = System.Drawing.Color.Black
        Me.btnOpenSORefresh.Image = Global.My.Resources.Resources.refresh
        Me.btnOpenSORefresh.Location = New System.Drawing.Point(1169, 651)
        Me.btnOpenSORefresh.Name = "btnOpenSORefresh"
        Me.btnOpenSORefresh.Size = New System.Drawing.Size(168, 71)
        Me.btnOpenSORefresh.TabIndex = 3
        Me.btnOpenSORefresh.Text = "Refresh"
        Me.btnOpenSORefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOpenSORefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOpenSORefresh.UseVisualStyleBackColor = True
        '
        'btnLogOut
        '
        Me.btnLogOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLogOut.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogOut.ForeColor = System.Drawing.Color.Black
        Me.btnLogOut.Image = Global.My.Resources.Resources.user1_lock
        Me.btnLogOut.Location = New System.Drawing.Point(11, 651)
        Me.btnLogOut.Name = "btnLogOut"
        Me.btnLogOut.Size = New System.Drawing.Size(168, 71)
        Me.btnLogOut.TabIndex = 2
        Me.btnLogOut.Text = "Log Out"
        Me.btnLogOut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLogOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLogOut.UseVisualStyleBackColor = True
        '
        'tabPackOrder
        '
        Me.tabPackOrder.Controls.Add(Me.LayoutControl1)
        Me.tabPackOrder.Controls.Add(Me.GroupControl2)
        Me.tabPackOrder.Controls.Add(Me.gcCarts)
        Me.tabPackOrder.Controls.Add(Me.gcPackOrder)
        Me.tabPackOrder.Name = "tabPackOrder"
        Me.tabPackOrder.Size = New System.Drawing.Size(1340, 725)
        Me.tabPackOrder.Text = "tabPackOrder"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btnProcessPack)
        Me.LayoutControl1.Controls.Add(Me.lblPackOrderSalesOrder)
        Me.LayoutControl1.Controls.Add(Me.lblPackOrderShipVia)
        Me.LayoutControl1.Controls.Add(Me.lblPackOrderCustomer)
        Me.LayoutControl1.Controls.Add(Me.btnNotes)
        Me.LayoutControl1.Controls.Add(Me.btnInstructions)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(610, 291, 550, 350)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(1340, 57)
        Me.LayoutControl1.TabIndex = 14
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btnProcessPack
        '
        Me.btnProcessPack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProcessPack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProcessPack.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcessPack.Location = New System.Drawing.Point(1227, 7)
        Me.btnProcessPack.Name = "btnProcessPack"
        Me.btnProcessPack.Size = New System.Drawing.Size(101, 33)
        Me.btnProcessPack.TabIndex = 11
        Me.btnProcessPack.Text = "PACK ORDER"
        Me.btnProcessPack.UseVisualStyleBackColor = True
        '
        'lblPackOrderSalesOrder
        '
        Me.lblPackOrderSalesOrder.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackOrderSalesOrder.Appearance.Options.UseFont = True
        Me.lblPackOrderSalesOrder.Location = New System.Drawing.Point(12, 7)
        Me.lblPackOrderSalesOrder.Name = "lblPackOrderSalesOrder"
        Me.lblPackOrderSalesOrder.Size = New System.Drawing.Size(88, 21)
        Me.lblPackOrderSalesOrder.StyleController = Me.LayoutControl1
        Me.lblPackOrderSalesOrder.TabIndex = 8
        Me.lblPackOrderSalesOrder.Text = "12345-1234"
        '
        'lblPackOrderShipVia
        '
        Me.lblPackOrderShipVia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPackOrderShipVia.Appearance.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackOrderShipVia.Appearance.Options.UseFont = True
        Me.lblPackOrderShipVia.Location = New System.Drawing.Point(252, 7)
        Me.lblPackOrderShipVia.Name = "lblPackOrderShipVia"
        Me.lblPackOrderShipVia.Size = New System.Drawing.Size(80, 30)
        Me.lblPackOrderShipVia.StyleController = Me.LayoutControl1
        Me.lblPackOrderShipVia.TabIndex = 10
        Me.lblPackOrderShipVia.Text = "< Pickup >"
        Me.lblPackOrderShipVia.UseMnemonic = False
        '
        'lblPackOrderCustomer
        '
        Me.lblPackOrderCustomer.Appearance.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackOrderCustomer.Appearance.Options.UseFont = True
        Me.lblPackOrderCustomer.Location = New System.Drawing.Point(138, 7)
        Me.lblPackOrderCustomer.Name = "lblPackOrderCustomer"
        Me.lblPackOrderCustomer.Size = New System.Drawing.Size(100, 30)
        Me.lblPackOrderCustomer.StyleController = Me.LayoutControl1
        Me.lblPackOrderCustomer.TabIndex = 9
        Me.lblPackOrderCustomer.Text = "Test Customer"
        Me.lblPackOrderCustomer.UseMnemonic = False
        '
        'btnNotes
        '
        Me.btnNotes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNotes.ImageOptions.SvgImage = CType(resources.GetObject("btnNotes.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btnNotes.Location = New System.Drawing.Point(1035, 7)
        Me.btnNotes.Name = "btnNotes"
        Me.btnNotes.Size = New System.Drawing.Size(52, 36)
        Me.btnNotes.StyleController = Me.LayoutControl1
        Me.btnNotes.TabIndex = 12
        '
        'btnInstructions
        '
        Me.btnInstructions.Appearance.BorderColor = System.Drawing.Color.Black
        Me.btnInstructions.Appearance.Options.UseBorderColor = True
        Me.btnInstructions.ImageOptions.Image = Global.My.Resources.Resources.ClipboardRedX_Icon_32x32
        Me.btnInstructions.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnInstructions.Location = New System.Drawing.Point(1122, 7)
        Me.btnInstructions.Name = "btnInstructions"
        Me.btnInstructions.Size = New System.Drawing.Size(55, 36)
        Me.btnInstructions.StyleController = Me.LayoutControl1
        Me.btnInstructions.TabIndex = 16
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.EmptySpaceItem1, Me.EmptySpaceItem2, Me.EmptySpaceItem3, Me.lblPackOrderCustPO, Me.LayoutControlItem11, Me.EmptySpaceItem4, Me.EmptySpaceItem8, Me.lciInstructions, Me.lblShipToOrder})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 5, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1340, 57)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.lblPackOrderSalesOrder
        Me.LayoutControlItem1.CustomizationFormText = "lblPackOrderSalesOrder"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "lblPackOrderSalesOrder"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(92, 25)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.lblPackOrderCustomer
        Me.LayoutControlItem2.CustomizationFormText = "lblPackOrderCustomer"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(126, 0)
        Me.LayoutControlItem2.Name = "lblPackOrderCustomer"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(104, 52)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.lblPackOrderShipVia
        Me.LayoutControlItem3.CustomizationFormText = "lblPackOrderShipVia"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(240, 0)
        Me.LayoutControlItem3.Name = "lblPackOrderShipVia"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(84, 52)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.btnProcessPack
        Me.LayoutControlItem4.CustomizationFormText = "LayoutControlItem4"
        Me.LayoutControlItem4.Location = New System.Drawing.Point(1215, 0)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(105, 37)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(105, 37)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(105, 52)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.CustomizationFormText = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(324, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(349, 52)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.CustomizationFormText = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(230, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(10, 52)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.CustomizationFormText = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(92, 0)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(34, 52)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'lblPackOrderCustPO
        '
        Me.lblPackOrderCustPO.AllowHotTrack = False
        Me.lblPackOrderCustPO.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackOrderCustPO.AppearanceItemCaption.Options.UseFont = True
        Me.lblPackOrderCustPO.Location = New System.Drawing.Point(0, 25)
        Me.lblPackOrderCustPO.Name = "LayoutControlItem6"
        Me.lblPackOrderCustPO.Size = New System.Drawing.Size(92, 27)
        Me.lblPackOrderCustPO.Text = "Cust. PO:"
        Me.lblPackOrderCustPO.TextSize = New System.Drawing.Size(59, 21)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.btnNotes
        Me.LayoutControlItem11.CustomizationFormText = "Comments"
        Me.LayoutControlItem11.Location = New System.Drawing.Point(1023, 0)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(56, 52)
        Me.LayoutControlItem11.Text = "Comments"
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem11.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(1079, 0)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(31, 52)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem8
        '
        Me.EmptySpaceItem8.AllowHotTrack = False
        Me.EmptySpaceItem8.Location = New System.Drawing.Point(1169, 0)
        Me.EmptySpaceItem8.Name = "EmptySpaceItem8"
        Me.EmptySpaceItem8.Size = New System.Drawing.Size(46, 52)
        Me.EmptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'lciInstructions
        '
        Me.lciInstructions.Control = Me.btnInstructions
        Me.lciInstructions.ControlAlignment = System.Drawing.ContentAlignment.TopLeft
        Me.lciInstructions.CustomizationFormText = "lciInstructions"
        Me.lciInstructions.Location = New System.Drawing.Point(1110, 0)
        Me.lciInstructions.Name = "lciInstructions"
        Me.lciInstructions.Size = New System.Drawing.Size(59, 52)
        Me.lciInstructions.TextSize = New System.Drawing.Size(0, 0)
        Me.lciInstructions.TextVisible = False
        '
        'lblShipToOrder
        '
        Me.lblShipToOrder.AllowHotTrack = False
        Me.lblShipToOrder.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShipToOrder.AppearanceItemCaption.Options.UseFont = True
        Me.lblShipToOrder.Location = New System.Drawing.Point(673, 0)
        Me.lblShipToOrder.Name = "LayoutControlItem14"
        Me.lblShipToOrder.Size = New System.Drawing.Size(350, 52)
        Me.lblShipToOrder.Text = "SHIP DIRECTLY TO CUSTOMER"
        Me.lblShipToOrder.TextSize = New System.Drawing.Size(59, 21)
        '
        'GroupControl2
        '
        Me.GroupControl2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupControl2.CaptionImageOptions.Image = CType(resources.GetObject("GroupControl2.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.GroupControl2.Controls.Add(Me.lblTranCmnt)
        Me.GroupControl2.Location = New System.Drawing.Point(11, 672)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(1326, 50)
        Me.GroupControl2.TabIndex = 13
        Me.GroupControl2.Text = "Comments"
        '
        'lblTranCmnt
        '
        Me.lblTranCmnt.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTranCmnt.Appearance.Options.UseFont = True
        Me.lblTranCmnt.Appearance.Options.UseTextOptions = True
        Me.lblTranCmnt.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblTranCmnt.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTranCmnt.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblTranCmnt.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblTranCmnt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTranCmnt.Location = New System.Drawing.Point(2, 21)
        Me.lblTranCmnt.Name = "lblTranCmnt"
        Me.lblTranCmnt.Size = New System.Drawing.Size(1322, 27)
        Me.lblTranCmnt.TabIndex = 2
        Me.lblTranCmnt.Text = "strTranCmnt"
        '
        'gcCarts
        '
        Me.gcCarts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gcCarts.Location = New System.Drawing.Point(11, 64)
        Me.gcCarts.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcCarts.MainView = Me.gvwCarts
        Me.gcCarts.MenuManager = Me.BarManager1
        Me.gcCarts.Name = "gcCarts"
        Me.gcCarts.Size = New System.Drawing.Size(223, 623)
        Me.gcCarts.TabIndex = 6
        Me.gcCarts.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwCarts})
        '
        'gvwCarts
        '
        Me.gvwCarts.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwCarts.Appearance.HeaderPanel.Options.UseFont = True
        Me.gvwCarts.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwCarts.Appearance.Row.Options.UseFont = True
        Me.gvwCarts.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn8})
        StyleFormatCondition1.Appearance.BackColor = System.Drawing.Color.LimeGreen
        StyleFormatCondition1.Appearance.BackColor2 = System.Drawing.Color.White
        StyleFormatCondition1.Appearance.ForeColor = System.Drawing.Color.Black
        StyleFormatCondition1.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        StyleFormatCondition1.Appearance.Options.UseBackColor = True
        StyleFormatCondition1.Appearance.Options.UseForeColor = True
        StyleFormatCondition1.ApplyToRow = True
        StyleFormatCondition1.Column = Me.GridColumn1
        StyleFormatCondition1.Condition = DevExpress.XtraGrid.FormatConditionEnum.Expression
        StyleFormatCondition1.Expression = "[CartBack]"
        StyleFormatCondition1.Value1 = True
        Me.gvwCarts.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition1})
        Me.gvwCarts.GridControl = Me.gcCarts
        Me.gvwCarts.Name = "gvwCarts"
        Me.gvwCarts.OptionsBehavior.Editable = False
        Me.gvwCarts.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvwCarts.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvwCarts.OptionsView.ShowGroupPanel = False
        Me.gvwCarts.RowHeight = 40
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "CartBack"
        Me.GridColumn8.FieldName = "CartBack"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.UnboundType = DevExpress.Data.UnboundColumnType.Boolean
        '
        'gcPackOrder
        '
        Me.gcPackOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcPackOrder.Location = New System.Drawing.Point(263, 64)
        Me.gcPackOrder.LookAndFeel.SkinName = "Blue"
        Me.gcPackOrder.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcPackOrder.MainView = Me.gvwPackOrder
        Me.gcPackOrder.MenuManager = Me.BarManager1
        Me.gcPackOrder.Name = "gcPackOrder"
        Me.gcPackOrder.Size = New System.Drawing.Size(1074, 602)
        Me.gcPackOrder.TabIndex = 5
        Me.gcPackOrder.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvwPackOrder})
        '
        'gvwPackOrder
        '
        Me.gvwPackOrder.Appearance.GroupRow.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwPackOrder.Appearance.GroupRow.Options.UseFont = True
        Me.gvwPackOrder.Appearance.HeaderPanel.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwPackOrder.Appearance.HeaderPanel.Options.UseFont = True
        Me.gvwPackOrder.Appearance.Row.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gvwPackOrder.Appearance.Row.Options.UseFont = True
        Me.gvwPackOrder.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn2, Me.GridColumn6, Me.gcPacking_ItemId, Me.GridColumn9, Me.GridColumn4, Me.GridColumn5, Me.gcPacking_UPC, Me.GridColumn7, Me.gcQtyPicked})
        Me.gvwPackOrder.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        GridFormatRule3.ApplyToRow = True
        GridFormatRule3.Column = Me.GridColumn2
        GridFormatRule3.Name = "Format0"
        FormatConditionRuleExpression3.Appearance.BackColor = System.Drawing.Color.LimeGreen
        FormatConditionRuleExpression3.Appearance.BackColor2 = System.Drawing.Color.White
        FormatConditionRuleExpression3.Appearance.ForeColor = System.Drawing.Color.Black
        FormatConditionRuleExpression3.Appearance.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal
        FormatConditionRuleExpression3.Appearance.Options.UseBackColor = True
        FormatConditionRuleExpression3.Appearance.Options.UseForeColor = True
        FormatConditionRuleExpression3.Expression = "Not IsNullOrEmpty([Pack_QtyPicked]) AND [Pack_QtyPicked] = [No__to_Pack]"
        GridFormatRule3.Rule = FormatConditionRuleExpression3
        GridFormatRule4.ApplyToRow = True
        GridFormatRule4.Column = Me.gcQtyPicked
        GridFormatRule4.Name = "Format1"
        FormatConditionRuleValue4.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        FormatConditionRuleValue4.Appearance.Options.UseBackColor = True
        FormatConditionRuleValue4.Condition = DevExpress.XtraEditors.FormatCondition.Equal
        FormatConditionRuleValue4.Value1 = New Decimal(New Integer() {0, 0, 0, 65536})
        GridFormatRule4.Rule = FormatConditionRuleValue4
        Me.gvwPackOrder.FormatRules.Add(GridFormatRule3)
        Me.gvwPackOrder.FormatRules.Add(GridFormatRule4)
        Me.gvwPackOrder.GridControl = Me.gcPackOrder
        Me.gvwPackOrder.Name = "gvwPackOrder"
        Me.gvwPackOrder.OptionsBehavior.Editable = False
        Me.gvwPackOrder.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvwPackOrder.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvwPackOrder.OptionsView.ShowGroupPanel = False
        Me.gvwPackOrder.RowHeight = 40
        Me.gvwPackOrder.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn7, DevExpress.Data.ColumnSortOrder.Ascending), New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.gcQtyPicked, DevExpress.Data.ColumnSortOrder.Descending)})
        '
        'GridColumn6
        '
        Me.GridColumn6.AppearanceCell.Options.UseTextOptions = True
        Me.GridColumn6.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn6.AppearanceHeader.Options.UseTextOptions = True
        Me.GridColumn6.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.GridColumn6.Caption = "Qty Req'd"
        Me.GridColumn6.DisplayFormat.FormatString = "0"
        Me.GridColumn6.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn6.FieldName = "QtyToShip"
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 1
        Me.GridColumn6.Width = 162
        '
        'gcPacking_ItemId
        '
        Me.gcPacking_ItemId.Caption = "Item No."
        Me.gcPacking_ItemId.FieldName = "Pack_ItemId"
        Me.gcPacking_ItemId.Name = "gcPacking_ItemId"
        Me.gcPacking_ItemId.Visible = True
        Me.gcPacking_ItemId.VisibleIndex = 2
        Me.gcPacking_ItemId.Width = 173
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Avail."
        Me.GridColumn9.FieldName = "Pack_StockOH"
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 3
        Me.GridColumn9.Width = 81
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Bin No."
        Me.GridColumn4.FieldName = "Pack_Bin"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 4
        Me.GridColumn4.Width = 92
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Item Desc."
        Me.GridColumn5.FieldName = "Pack_ItemDesc"
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 5
        Me.GridColumn5.Width = 427
        '
        'gcPacking_UPC
        '
        Me.gcPacking_UPC.Caption = "UPC Code"
        Me.gcPacking_UPC.FieldName = "Pack_UPCCode"
        Me.gcPacking_UPC.Name = "gcPacking_UPC"
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "Carrier"
        Me.GridColumn7.FieldName = "CarCode"
        Me.GridColumn7.Name = "GridColumn7"
        '
        'tabProcessPack
        '
        Me.tabProcessPack.Controls.Add(Me.btnProcessBack)
        Me.tabProcessPack.Controls.Add(Me.btnCompletePack)
        Me.tabProcessPack.Controls.Add(Me.btnCancelPack)
        Me.tabProcessPack.Controls.Add(Me.lblProcessStatus)
        Me.tabProcessPack.Name = "tabProcessPack"
        Me.tabProcessPack.Size = New System.Drawing.Size(1340, 725)
        Me.tabProcessPack.Text = "tabProcessPack"
        '
        'btnProcessBack
        '
        Me.btnProcessBack.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcessBack.Image = Global.My.Resources.Resources.undo
        Me.btnProcessBack.Location = New System.Drawing.Point(113, 220)
        Me.btnProcessBack.Name = "btnProcessBack"
        Me.btnProcessBack.Size = New System.Drawing.Size(372, 155)
        Me.btnProcessBack.TabIndex = 6
        Me.btnProcessBack.Text = "Back"
        Me.btnProcessBack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnProcessBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnProcessBack.UseVisualStyleBackColor = True
        '
        'btnCompletePack
        '
        Me.btnCompletePack.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCompletePack.Image = Global.My.Resources.Resources.package_ok
        Me.btnCompletePack.Location = New System.Drawing.Point(856, 220)
        Me.btnCompletePack.Name = "btnCompletePack"
        Me.btnCompletePack.Size = New System.Drawing.Size(372, 155)
        Me.btnCompletePack.TabIndex = 5
        Me.btnCompletePack.Text = "Complete Pack"
        Me.btnCompletePack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCompletePack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCompletePack.UseVisualStyleBackColor = True
        '
        'btnCancelPack
        '
        Me.btnCancelPack.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelPack.Image = Global.My.Resources.Resources.delete
        Me.btnCancelPack.Location = New System.Drawing.Point(484, 490)
        Me.btnCancelPack.Name = "btnCancelPack"
        Me.btnCancelPack.Size = New System.Drawing.Size(372, 155)
        Me.btnCancelPack.TabIndex = 2
        Me.btnCancelPack.Text = "Cancel Pack"
        Me.btnCancelPack.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancelPack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancelPack.UseVisualStyleBackColor = True
        '
        'lblProcessStatus
        '
        Me.lblProcessStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessStatus.Appearance.Options.UseFont = True
        Me.lblProcessStatus.Appearance.Options.UseTextOptions = True
        Me.lblProcessStatus.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblProcessStatus.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblProcessStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblProcessStatus.Location = New System.Drawing.Point(0, 0)
        Me.lblProcessStatus.Name = "lblProcessStatus"
        Me.lblProcessStatus.Size = New System.Drawing.Size(1340, 115)
        Me.lblProcessStatus.TabIndex = 0
        Me.lblProcessStatus.Text = "Pack process completed. Close box, place in shipping area"
        '
        'tabPackSlip
        '
        Me.tabPackSlip.Controls.Add(Me.LayoutControl2)
        Me.tabPackSlip.Name = "tabPackSlip"
        Me.tabPackSlip.Size = New System.Drawing.Size(1340, 725)
        Me.tabPackSlip.Text = "tabPackSlip"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.barSalesOrderNo)
        Me.LayoutControl2.Controls.Add(Me.lblPackSlipShipVia)
        Me.LayoutControl2.Controls.Add(Me.lblPackSlipCustomer)
        Me.LayoutControl2.Controls.Add(Me.lblPackSlipSalesOrder)
        Me.LayoutControl2.Controls.Add(Me.btnReprintPackSlip)
        Me.LayoutControl2.Controls.Add(Me.btnFinishPack)
        Me.LayoutControl2.Controls.Add(Me.btnPackSlipNotes)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(580, 263, 836, 331)
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(1340, 725)
        Me.LayoutControl2.TabIndex = 3
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'barSalesOrderNo
        '
        Me.barSalesOrderNo.AutoModule = True
        Me.barSalesOrderNo.HorizontalAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.barSalesOrderNo.Location = New System.Drawing.Point(210, 30)
        Me.barSalesOrderNo.Margin = New System.Windows.Forms.Padding(10)
        Me.barSalesOrderNo.Name = "barSalesOrderNo"
        Me.barSalesOrderNo.Padding = New System.Windows.Forms.Padding(10, 2, 10, 0)
        Me.barSalesOrderNo.ShowText = False
        Me.barSalesOrderNo.Size = New System.Drawing.Size(357, 293)
        Me.barSalesOrderNo.StyleController = Me.LayoutControl2
        Me.barSalesOrderNo.Symbology = DataMatrixGenerator3
        Me.barSalesOrderNo.TabIndex = 0
        '
        'lblPackSlipShipVia
        '
        Me.lblPackSlipShipVia.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackSlipShipVia.Appearance.Options.UseFont = True
        Me.lblPackSlipShipVia.Location = New System.Drawing.Point(769, 275)
        Me.lblPackSlipShipVia.Name = "lblPackSlipShipVia"
        Me.lblPackSlipShipVia.Size = New System.Drawing.Size(559, 66)
        Me.lblPackSlipShipVia.StyleController = Me.LayoutControl2
        Me.lblPackSlipShipVia.TabIndex = 9
        Me.lblPackSlipShipVia.Text = "<Pickup>"
        '
        'lblPackSlipCustomer
        '
        Me.lblPackSlipCustomer.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackSlipCustomer.Appearance.Options.UseFont = True
        Me.lblPackSlipCustomer.Location = New System.Drawing.Point(769, 175)
        Me.lblPackSlipCustomer.Name = "lblPackSlipCustomer"
        Me.lblPackSlipCustomer.Size = New System.Drawing.Size(559, 96)
        Me.lblPackSlipCustomer.StyleController = Me.LayoutControl2
        Me.lblPackSlipCustomer.TabIndex = 8
        Me.lblPackSlipCustomer.Text = "Test Customer"
        '
        'lblPackSlipSalesOrder
        '
        Me.lblPackSlipSalesOrder.Appearance.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPackSlipSalesOrder.Appearance.Options.UseFont = True
        Me.lblPackSlipSalesOrder.Location = New System.Drawing.Point(769, 71)
        Me.lblPackSlipSalesOrder.Name = "lblPackSlipSalesOrder"
        Me.lblPackSlipSalesOrder.Size = New System.Drawing.Size(559, 100)
        Me.lblPackSlipSalesOrder.StyleController = Me.LayoutControl2
        Me.lblPackSlipSalesOrder.TabIndex = 7
        Me.lblPackSlipSalesOrder.Text = "12345-1234"
        '
        'btnReprintPackSlip
        '
        Me.btnReprintPackSlip.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReprintPackSlip.Location = New System.Drawing.Point(160, 433)
        Me.btnReprintPackSlip.Name = "btnReprintPackSlip"
        Me.btnReprintPackSlip.Size = New System.Drawing.Size(360, 192)
        Me.btnReprintPackSlip.TabIndex = 6
        Me.btnReprintPackSlip.Text = "Reprint Pak Slip"
        Me.btnReprintPackSlip.UseVisualStyleBackColor = True
        '
        'btnFinishPack
        '
        Me.btnFinishPack.Font = New System.Drawing.Font("Tahoma", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinishPack.Location = New System.Drawing.Point(820, 433)
        Me.btnFinishPack.Name = "btnFinishPack"
        Me.btnFinishPack.Size = New System.Drawing.Size(360, 192)
        Me.btnFinishPack.TabIndex = 5
        Me.btnFinishPack.Text = "Finish Pack"
        Me.btnFinishPack.UseVisualStyleBackColor = True
        '
        'btnPackSlipNotes
        '
        Me.btnPackSlipNotes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPackSlipNotes.ImageOptions.SvgImage = CType(resources.GetObject("btnPackSlipNotes.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.btnPackSlipNotes.Location = New System.Drawing.Point(1049, 12)
        Me.btnPackSlipNotes.Name = "btnPackSlipNotes"
        Me.btnPackSlipNotes.Size = New System.Drawing.Size(75, 55)
        Me.btnPackSlipNotes.StyleController = Me.LayoutControl2
        Me.btnPackSlipNotes.TabIndex = 10
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.CustomizationFormText = "LayoutControlGroup1"
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem7, Me.LayoutControlItem6, Me.LayoutControlItem8, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.EmptySpaceItem6, Me.EmptySpaceItem7, Me.LayoutControlItem12})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1340, 725)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.barSalesOrderNo
        Me.LayoutControlItem5.CustomizationFormText = "Sales Order No. Barcode"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(54, 20)
        Me.LayoutControlItem5.Name = "Sales Order No. Barcode"
        Me.LayoutControlItem5.Padding = New DevExpress.XtraLayout.Utils.Padding(200, 200, 20, 20)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(757, 333)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.btnFinishPack
        Me.LayoutControlItem7.CustomizationFormText = "LayoutControlItem7"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(660, 333)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Padding = New DevExpress.XtraLayout.Utils.Padding(150, 150, 90, 90)
        Me.LayoutControlItem7.Size = New System.Drawing.Size(660, 372)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.btnReprintPackSlip
        Me.LayoutControlItem6.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 333)
        Me.LayoutControlItem6.Name = "LayoutControlItem3"
        Me.LayoutControlItem6.Padding = New DevExpress.XtraLayout.Utils.Padding(150, 150, 90, 90)
        Me.LayoutControlItem6.Size = New System.Drawing.Size(660, 372)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.lblPackSlipSalesOrder
        Me.LayoutControlItem8.CustomizationFormText = "lblPackOrderCustomer"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(757, 59)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(70, 17)
        Me.LayoutControlItem8.Name = "lblPackOrderCustomer"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(563, 104)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.lblPackSlipCustomer
        Me.LayoutControlItem9.CustomizationFormText = "lblPackOrderCustomer"
        Me.LayoutControlItem9.Location = New System.Drawing.Point(757, 163)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(70, 17)
        Me.LayoutControlItem9.Name = "lblPackOrderCustomer"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(563, 100)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.lblPackSlipShipVia
        Me.LayoutControlItem10.CustomizationFormText = "lblPackOrderShipVia"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(757, 263)
        Me.LayoutControlItem10.MinSize = New System.Drawing.Size(70, 17)
        Me.LayoutControlItem10.Name = "lblPackOrderShipVia"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(563, 70)
        Me.LayoutControlItem10.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(757, 0)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(280, 59)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(1116, 0)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(204, 59)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.btnPackSlipNotes
        Me.LayoutControlItem12.Location = New System.Drawing.Point(1037, 0)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(79, 26)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(79, 59)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'tabComments
        '
        Me.tabComments.Controls.Add(Me.recComments)
        Me.tabComments.Controls.Add(Me.btnCommentsContinue)
        Me.tabComments.Name = "tabComments"
        Me.tabComments.Size = New System.Drawing.Size(1340, 725)
        Me.tabComments.Text = "tabComments"
        '
        'recComments
        '
        Me.recComments.AcceptsEscape = False
        Me.recComments.AcceptsReturn = False
        Me.recComments.AcceptsTab = False
        Me.recComments.ActiveViewType = DevExpress.XtraRichEdit.RichEditViewType.Simple
        Me.recComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.recComments.Appearance.Text.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recComments.Appearance.Text.Options.UseFont = True
        Me.recComments.LayoutUnit = DevExpress.XtraRichEdit.DocumentLayoutUnit.Pixel
        Me.recComments.Location = New System.Drawing.Point(11, 11)
        Me.recComments.MenuManager = Me.BarManager1
        Me.recComments.Name = "recComments"
        Me.recComments.ReadOnly = True
        Me.recComments.Size = New System.Drawing.Size(1326, 555)
        Me.recComments.TabIndex = 7
        '
        'btnCommentsContinue
        '
        Me.btnCommentsContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCommentsContinue.Font = New System.Drawing.Font("Tahoma", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCommentsContinue.Image = Global.My.Resources.Resources.media_play_green
        Me.btnCommentsContinue.Location = New System.Drawing.Point(499, 572)
        Me.btnCommentsContinue.Name = "btnCommentsContinue"
        Me.btnCommentsContinue.Size = New System.Drawing.Size(343, 114)
        Me.btnCommentsContinue.TabIndex = 6
        Me.btnCommentsContinue.Text = "Continue"
        Me.btnCommentsContinue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCommentsContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCommentsContinue.UseVisualStyleBackColor = True
        '
        'tabPDFViewer
        '
        Me.tabPDFViewer.Controls.Add(Me.btnPDFViewerBACK)
        Me.tabPDFViewer.Controls.Add(Me.PdfViewer1)
        Me.tabPDFViewer.Name = "tabPDFViewer"
        Me.tabPDFViewer.Size = New System.Drawing.Size(1340, 725)
        Me.tabPDFViewer.Text = "tabPDFViewer"
        '
        'btnPDFViewerBACK
        '
        Me.btnPDFViewerBACK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPDFViewerBACK.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPDFViewerBACK.Image = Global.My.Resources.Resources._112_LeftArrowLong_Blue_32x32_72
        Me.btnPDFViewerBACK.Location = New System.Drawing.Point(1195, -1)
        Me.btnPDFViewerBACK.Name = "btnPDFViewerBACK"
        Me.btnPDFViewerBACK.Size = New System.Drawing.Size(125, 43)
        Me.btnPDFViewerBACK.TabIndex = 16
        Me.btnPDFViewerBACK.Text = "Back"
        Me.btnPDFViewerBACK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPDFViewerBACK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPDFViewerBACK.UseVisualStyleBackColor = True
        '
        'PdfViewer1
        '
        Me.PdfViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PdfViewer1.Location = New System.Drawing.Point(0, 0)
        Me.PdfViewer1.MenuManager = Me.BarManager1
        Me.PdfViewer1.Name = "PdfViewer1"
        Me.PdfViewer1.Size = New System.Drawing.Size(1340, 725)
        Me.PdfViewer1.TabIndex = 0
        '
        'DefaultLookAndFeel1
        '
        Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Office 2010 Blue"
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        Me.EmptySpaceItem5.CustomizationFormText = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(330, 343)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        '_pdfBackTimer
        '
        Me._pdfBackTimer.Interval = 10000
        '
        'frmMain
        '
        Me.Appearance.Options.UseFont = True
        Me.ClientSize = New System.Drawing.Size(1366, 768)
        Me.Controls.Add(Me.XtraTabControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("frmMain.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pack and Ship"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.tabInit.ResumeLayout(False)
        Me.tabInit.PerformLayout()
        Me.tabUserLogin.ResumeLayout(False)
        Me.tabBarcode.ResumeLayout(False)
        Me.tabBarcode.PerformLayout()
        CType(Me.picPairingBarcode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOpenSO.ResumeLayout(False)
        Me.tabPackOrder.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPackOrderCustPO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciInstructions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblShipToOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.gcCarts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwCarts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcPackOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvwPackOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProcessPack.ResumeLayout(False)
        Me.tabPackSlip.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabComments.ResumeLayout(False)
        Me.tabPDFViewer.ResumeLayout(False)
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
