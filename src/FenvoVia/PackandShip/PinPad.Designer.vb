Namespace FenvoVia.PackandShip
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PinPad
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPin = New DevExpress.XtraEditors.LabelControl()
        Me.btn1 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn3 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn4 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn5 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn6 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn7 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn8 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn9 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnClear = New DevExpress.XtraEditors.SimpleButton()
        Me.btn0 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEnter = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPin, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btn4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn5, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn6, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn8, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btn9, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClear, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btn0, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnEnter, 2, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(417, 548)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblPin
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPin, 3)
        Me.lblPin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPin.Font = New System.Drawing.Font("Tahoma", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPin.Name = "lblPin"
        Me.lblPin.TabIndex = 0
        Me.lblPin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn1
        '
        Me.btn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn1.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn1.Margin = New System.Windows.Forms.Padding(5)
        Me.btn1.Name = "btn1"
        Me.btn1.TabIndex = 1
        Me.btn1.Text = "1"
        '
        'btn2
        '
        Me.btn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn2.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn2.Margin = New System.Windows.Forms.Padding(5)
        Me.btn2.Name = "btn2"
        Me.btn2.TabIndex = 2
        Me.btn2.Text = "2"
        '
        'btn3
        '
        Me.btn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn3.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn3.Margin = New System.Windows.Forms.Padding(5)
        Me.btn3.Name = "btn3"
        Me.btn3.TabIndex = 3
        Me.btn3.Text = "3"
        '
        'btn4
        '
        Me.btn4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn4.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn4.Margin = New System.Windows.Forms.Padding(5)
        Me.btn4.Name = "btn4"
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "4"
        '
        'btn5
        '
        Me.btn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn5.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn5.Margin = New System.Windows.Forms.Padding(5)
        Me.btn5.Name = "btn5"
        Me.btn5.TabIndex = 5
        Me.btn5.Text = "5"
        '
        'btn6
        '
        Me.btn6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn6.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn6.Margin = New System.Windows.Forms.Padding(5)
        Me.btn6.Name = "btn6"
        Me.btn6.TabIndex = 6
        Me.btn6.Text = "6"
        '
        'btn7
        '
        Me.btn7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn7.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn7.Margin = New System.Windows.Forms.Padding(5)
        Me.btn7.Name = "btn7"
        Me.btn7.TabIndex = 7
        Me.btn7.Text = "7"
        '
        'btn8
        '
        Me.btn8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn8.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn8.Margin = New System.Windows.Forms.Padding(5)
        Me.btn8.Name = "btn8"
        Me.btn8.TabIndex = 8
        Me.btn8.Text = "8"
        '
        'btn9
        '
        Me.btn9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn9.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn9.Margin = New System.Windows.Forms.Padding(5)
        Me.btn9.Name = "btn9"
        Me.btn9.TabIndex = 9
        Me.btn9.Text = "9"
        '
        'btnClear
        '
        Me.btnClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnClear.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.TabIndex = 10
        Me.btnClear.Text = "Clear"
        '
        'btn0
        '
        Me.btn0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn0.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn0.Margin = New System.Windows.Forms.Padding(5)
        Me.btn0.Name = "btn0"
        Me.btn0.TabIndex = 11
        Me.btn0.Text = "0"
        '
        'btnEnter
        '
        Me.btnEnter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnEnter.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnter.Margin = New System.Windows.Forms.Padding(5)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.TabIndex = 12
        Me.btnEnter.Text = "Enter"
        '
        'PinPad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "PinPad"
        Me.Size = New System.Drawing.Size(417, 548)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPin As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnClear As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn0 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEnter As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
