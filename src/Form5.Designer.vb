Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form5
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	
	Public WithEvents logDisplay As System.Windows.Forms.TextBox

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form5))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.logDisplay = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'logDisplay
        '
        Me.logDisplay.AcceptsReturn = True
        Me.logDisplay.BackColor = System.Drawing.SystemColors.Window
        Me.logDisplay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.logDisplay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.logDisplay.Location = New System.Drawing.Point(8, 8)
        Me.logDisplay.MaxLength = 0
        Me.logDisplay.Multiline = True
        Me.logDisplay.Name = "logDisplay"
        Me.logDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.logDisplay.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.logDisplay.Size = New System.Drawing.Size(433, 249)
        Me.logDisplay.TabIndex = 1
        Me.logDisplay.WordWrap = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(194, 263)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "閉じる"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(452, 298)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.logDisplay)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(189, 329)
        Me.MaximizeBox = False
        Me.Name = "Form5"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "変換履歴"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
#End Region 
End Class
