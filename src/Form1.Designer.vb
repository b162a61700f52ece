<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
#Region "Windows Form Designer generated code "
    Friend WithEvents Label9 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents dumFileList As System.Windows.Forms.ListBox
    Public WithEvents TestFileList As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents TestDirList As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents cnvExec As System.Windows.Forms.Button
    Public WithEvents cnvExit As System.Windows.Forms.Button
    Public WithEvents btnPiw As System.Windows.Forms.RadioButton
    Public WithEvents btnDxf As System.Windows.Forms.RadioButton
    Public WithEvents btnDwg As System.Windows.Forms.RadioButton
    Public WithEvents btnPi3 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents logDel As System.Windows.Forms.Button
    Public WithEvents logCheck As System.Windows.Forms.CheckBox
    Public WithEvents refCheck As System.Windows.Forms.CheckBox
    Public WithEvents updateCheck As System.Windows.Forms.CheckBox
    Public WithEvents OldVSt As System.Windows.Forms.Button
    Public WithEvents dxfParam As System.Windows.Forms.Button
    Public WithEvents dispPrmName As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckMkDirAuto As System.Windows.Forms.CheckBox
    Public WithEvents dstDirPath As System.Windows.Forms.TextBox
    Public WithEvents cmdPutDriFile As System.Windows.Forms.Button
    Public WithEvents DiskSpace As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents srcDirPath As System.Windows.Forms.TextBox
    Public WithEvents CmdFlAll As System.Windows.Forms.Button
    Public WithEvents cmdGetDriFile As System.Windows.Forms.Button
    Public WithEvents ChkRelPath As System.Windows.Forms.CheckBox
    Public WithEvents fileTypeList As System.Windows.Forms.ComboBox
    Public WithEvents srcFileList As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents srcFileName As System.Windows.Forms.TextBox
    Public WithEvents srcDrvList As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents srcDirList As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents ProcBar As AxComctlLib.AxProgressBar
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents LabelCnv As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.dumFileList = New System.Windows.Forms.ListBox
        Me.TestFileList = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.TestDirList = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.cnvExec = New System.Windows.Forms.Button
        Me.cnvExit = New System.Windows.Forms.Button
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.btnPiw = New System.Windows.Forms.RadioButton
        Me.btnDxf = New System.Windows.Forms.RadioButton
        Me.btnDwg = New System.Windows.Forms.RadioButton
        Me.btnPi3 = New System.Windows.Forms.RadioButton
        Me.logDel = New System.Windows.Forms.Button
        Me.logCheck = New System.Windows.Forms.CheckBox
        Me.refCheck = New System.Windows.Forms.CheckBox
        Me.updateCheck = New System.Windows.Forms.CheckBox
        Me.OldVSt = New System.Windows.Forms.Button
        Me.dxfParam = New System.Windows.Forms.Button
        Me.dispPrmName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.CheckMkDirAuto = New System.Windows.Forms.CheckBox
        Me.dstDirPath = New System.Windows.Forms.TextBox
        Me.cmdPutDriFile = New System.Windows.Forms.Button
        Me.DiskSpace = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.srcDirPath = New System.Windows.Forms.TextBox
        Me.CmdFlAll = New System.Windows.Forms.Button
        Me.cmdGetDriFile = New System.Windows.Forms.Button
        Me.ChkRelPath = New System.Windows.Forms.CheckBox
        Me.fileTypeList = New System.Windows.Forms.ComboBox
        Me.srcFileList = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.srcFileName = New System.Windows.Forms.TextBox
        Me.srcDrvList = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.srcDirList = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ProcBar = New AxComctlLib.AxProgressBar
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.LabelCnv = New System.Windows.Forms.Label
        Me.Frame4.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.ProcBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Label9)
        Me.Frame4.Controls.Add(Me.dumFileList)
        Me.Frame4.Controls.Add(Me.TestFileList)
        Me.Frame4.Controls.Add(Me.TestDirList)
        Me.Frame4.Controls.Add(Me.cnvExec)
        Me.Frame4.Controls.Add(Me.cnvExit)
        Me.Frame4.Controls.Add(Me.Frame7)
        Me.Frame4.Controls.Add(Me.Frame3)
        Me.Frame4.Controls.Add(Me.Frame6)
        Me.Frame4.Controls.Add(Me.Frame5)
        Me.Frame4.Controls.Add(Me.ProcBar)
        Me.Frame4.Controls.Add(Me.Image1)
        Me.Frame4.Controls.Add(Me.LabelCnv)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(3, 0)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(737, 425)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Swis721 Blk BT", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(375, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(266, 32)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "M-Draf Converter"
        '
        'dumFileList
        '
        Me.dumFileList.BackColor = System.Drawing.SystemColors.Window
        Me.dumFileList.Cursor = System.Windows.Forms.Cursors.Default
        Me.dumFileList.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dumFileList.Location = New System.Drawing.Point(220, 144)
        Me.dumFileList.Name = "dumFileList"
        Me.dumFileList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dumFileList.Size = New System.Drawing.Size(273, 134)
        Me.dumFileList.TabIndex = 13
        Me.dumFileList.Visible = False
        '
        'TestFileList
        '
        Me.TestFileList.BackColor = System.Drawing.SystemColors.Window
        Me.TestFileList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TestFileList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TestFileList.FormattingEnabled = True
        Me.TestFileList.Location = New System.Drawing.Point(336, 296)
        Me.TestFileList.Name = "TestFileList"
        Me.TestFileList.Pattern = "*.*"
        Me.TestFileList.Size = New System.Drawing.Size(7, 17)
        Me.TestFileList.TabIndex = 45
        Me.TestFileList.Visible = False
        '
        'TestDirList
        '
        Me.TestDirList.BackColor = System.Drawing.SystemColors.Window
        Me.TestDirList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TestDirList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TestDirList.FormattingEnabled = True
        Me.TestDirList.IntegralHeight = False
        Me.TestDirList.Location = New System.Drawing.Point(320, 296)
        Me.TestDirList.Name = "TestDirList"
        Me.TestDirList.Size = New System.Drawing.Size(9, 21)
        Me.TestDirList.TabIndex = 44
        Me.TestDirList.Visible = False
        '
        'cnvExec
        '
        Me.cnvExec.BackColor = System.Drawing.SystemColors.Control
        Me.cnvExec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnvExec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cnvExec.Location = New System.Drawing.Point(504, 384)
        Me.cnvExec.Name = "cnvExec"
        Me.cnvExec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnvExec.Size = New System.Drawing.Size(105, 25)
        Me.cnvExec.TabIndex = 31
        Me.cnvExec.Text = "変換(&C)"
        Me.cnvExec.UseVisualStyleBackColor = False
        '
        'cnvExit
        '
        Me.cnvExit.BackColor = System.Drawing.SystemColors.Control
        Me.cnvExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnvExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cnvExit.Location = New System.Drawing.Point(624, 384)
        Me.cnvExit.Name = "cnvExit"
        Me.cnvExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnvExit.Size = New System.Drawing.Size(105, 25)
        Me.cnvExit.TabIndex = 32
        Me.cnvExit.Text = "終了(&E)"
        Me.cnvExit.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.AutoSize = True
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Frame1)
        Me.Frame7.Controls.Add(Me.logDel)
        Me.Frame7.Controls.Add(Me.logCheck)
        Me.Frame7.Controls.Add(Me.refCheck)
        Me.Frame7.Controls.Add(Me.updateCheck)
        Me.Frame7.Controls.Add(Me.OldVSt)
        Me.Frame7.Controls.Add(Me.dxfParam)
        Me.Frame7.Controls.Add(Me.dispPrmName)
        Me.Frame7.Controls.Add(Me.Label7)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(532, 64)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(198, 317)
        Me.Frame7.TabIndex = 19
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "オプション"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.btnPiw)
        Me.Frame1.Controls.Add(Me.btnDxf)
        Me.Frame1.Controls.Add(Me.btnDwg)
        Me.Frame1.Controls.Add(Me.btnPi3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 256)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(177, 45)
        Me.Frame1.TabIndex = 27
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "変換タイプ"
        '
        'btnPiw
        '
        Me.btnPiw.AutoSize = True
        Me.btnPiw.BackColor = System.Drawing.SystemColors.Control
        Me.btnPiw.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPiw.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPiw.Location = New System.Drawing.Point(120, 20)
        Me.btnPiw.Name = "btnPiw"
        Me.btnPiw.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPiw.Size = New System.Drawing.Size(46, 17)
        Me.btnPiw.TabIndex = 30
        Me.btnPiw.TabStop = True
        Me.btnPiw.Text = "PI&W"
        Me.btnPiw.UseVisualStyleBackColor = False
        '
        'btnDxf
        '
        Me.btnDxf.AutoSize = True
        Me.btnDxf.BackColor = System.Drawing.SystemColors.Control
        Me.btnDxf.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDxf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDxf.Location = New System.Drawing.Point(8, 20)
        Me.btnDxf.Name = "btnDxf"
        Me.btnDxf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDxf.Size = New System.Drawing.Size(48, 17)
        Me.btnDxf.TabIndex = 28
        Me.btnDxf.TabStop = True
        Me.btnDxf.Text = "D&XF"
        Me.btnDxf.UseVisualStyleBackColor = False
        '
        'btnDwg
        '
        Me.btnDwg.AutoSize = True
        Me.btnDwg.BackColor = System.Drawing.SystemColors.Control
        Me.btnDwg.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDwg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDwg.Location = New System.Drawing.Point(64, 20)
        Me.btnDwg.Name = "btnDwg"
        Me.btnDwg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnDwg.Size = New System.Drawing.Size(52, 17)
        Me.btnDwg.TabIndex = 29
        Me.btnDwg.TabStop = True
        Me.btnDwg.Text = "DW&G"
        Me.btnDwg.UseVisualStyleBackColor = False
        '
        'btnPi3
        '
        Me.btnPi3.AutoSize = True
        Me.btnPi3.BackColor = System.Drawing.SystemColors.Control
        Me.btnPi3.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPi3.Enabled = False
        Me.btnPi3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPi3.Location = New System.Drawing.Point(133, 16)
        Me.btnPi3.Name = "btnPi3"
        Me.btnPi3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPi3.Size = New System.Drawing.Size(43, 17)
        Me.btnPi3.TabIndex = 43
        Me.btnPi3.TabStop = True
        Me.btnPi3.Text = "PI3"
        Me.btnPi3.UseVisualStyleBackColor = False
        Me.btnPi3.Visible = False
        '
        'logDel
        '
        Me.logDel.BackColor = System.Drawing.SystemColors.Control
        Me.logDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.logDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.logDel.Location = New System.Drawing.Point(56, 208)
        Me.logDel.Name = "logDel"
        Me.logDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.logDel.Size = New System.Drawing.Size(101, 25)
        Me.logDel.TabIndex = 26
        Me.logDel.Text = "履歴削除(&L)"
        Me.logDel.UseVisualStyleBackColor = False
        '
        'logCheck
        '
        Me.logCheck.AutoSize = True
        Me.logCheck.BackColor = System.Drawing.SystemColors.Control
        Me.logCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.logCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.logCheck.Location = New System.Drawing.Point(8, 176)
        Me.logCheck.Name = "logCheck"
        Me.logCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.logCheck.Size = New System.Drawing.Size(96, 17)
        Me.logCheck.TabIndex = 25
        Me.logCheck.Text = "履歴作成(&M)"
        Me.logCheck.UseVisualStyleBackColor = False
        '
        'refCheck
        '
        Me.refCheck.AutoSize = True
        Me.refCheck.BackColor = System.Drawing.SystemColors.Control
        Me.refCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.refCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.refCheck.Location = New System.Drawing.Point(8, 144)
        Me.refCheck.Name = "refCheck"
        Me.refCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.refCheck.Size = New System.Drawing.Size(174, 17)
        Me.refCheck.TabIndex = 24
        Me.refCheck.Text = "参照ピクチャの階層変換(&F)"
        Me.refCheck.UseVisualStyleBackColor = False
        '
        'updateCheck
        '
        Me.updateCheck.AutoSize = True
        Me.updateCheck.BackColor = System.Drawing.SystemColors.Control
        Me.updateCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.updateCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.updateCheck.Location = New System.Drawing.Point(8, 112)
        Me.updateCheck.Name = "updateCheck"
        Me.updateCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.updateCheck.Size = New System.Drawing.Size(94, 17)
        Me.updateCheck.TabIndex = 23
        Me.updateCheck.Text = "強制上書(&U)"
        Me.updateCheck.UseVisualStyleBackColor = False
        '
        'OldVSt
        '
        Me.OldVSt.AutoSize = True
        Me.OldVSt.BackColor = System.Drawing.SystemColors.Control
        Me.OldVSt.Cursor = System.Windows.Forms.Cursors.Default
        Me.OldVSt.Enabled = False
        Me.OldVSt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OldVSt.Location = New System.Drawing.Point(88, 0)
        Me.OldVSt.Name = "OldVSt"
        Me.OldVSt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OldVSt.Size = New System.Drawing.Size(107, 25)
        Me.OldVSt.TabIndex = 40
        Me.OldVSt.Text = "旧セーブ設定(&P)"
        Me.OldVSt.UseVisualStyleBackColor = False
        Me.OldVSt.Visible = False
        '
        'dxfParam
        '
        Me.dxfParam.BackColor = System.Drawing.SystemColors.Control
        Me.dxfParam.Cursor = System.Windows.Forms.Cursors.Default
        Me.dxfParam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dxfParam.Location = New System.Drawing.Point(8, 18)
        Me.dxfParam.Name = "dxfParam"
        Me.dxfParam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dxfParam.Size = New System.Drawing.Size(178, 25)
        Me.dxfParam.TabIndex = 20
        Me.dxfParam.Text = "パラメータ(&P)..."
        Me.dxfParam.UseVisualStyleBackColor = False
        '
        'dispPrmName
        '
        Me.dispPrmName.AcceptsReturn = True
        Me.dispPrmName.BackColor = System.Drawing.SystemColors.Window
        Me.dispPrmName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.dispPrmName.Enabled = False
        Me.dispPrmName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dispPrmName.Location = New System.Drawing.Point(8, 72)
        Me.dispPrmName.MaxLength = 0
        Me.dispPrmName.Name = "dispPrmName"
        Me.dispPrmName.ReadOnly = True
        Me.dispPrmName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dispPrmName.Size = New System.Drawing.Size(178, 20)
        Me.dispPrmName.TabIndex = 22
        Me.dispPrmName.Text = "default.prw"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(94, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "変換パラメータ："
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Combo1)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(12, 12)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(189, 45)
        Me.Frame3.TabIndex = 1
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "クイック選択(&Q)"
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Items.AddRange(New Object() {"MDG->DXF変換", "MDG->DWG変換", "MDG→PIW変換", "PIW→MDG変換", "DXF->MDG変換", "DWG->MDG変換", "PI3->MDG変換", "PR3->MDG変換", "SY3->SYD変換", "SYW->SYD変換", "SYD->SYW変換"})
        Me.Combo1.Location = New System.Drawing.Point(12, 16)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(161, 21)
        Me.Combo1.TabIndex = 2
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.CheckMkDirAuto)
        Me.Frame6.Controls.Add(Me.dstDirPath)
        Me.Frame6.Controls.Add(Me.cmdPutDriFile)
        Me.Frame6.Controls.Add(Me.DiskSpace)
        Me.Frame6.Controls.Add(Me.Label4)
        Me.Frame6.Controls.Add(Me.Label8)
        Me.Frame6.Controls.Add(Me.Label5)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(12, 288)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(517, 89)
        Me.Frame6.TabIndex = 14
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "変換先"
        '
        'CheckMkDirAuto
        '
        Me.CheckMkDirAuto.AutoSize = True
        Me.CheckMkDirAuto.BackColor = System.Drawing.SystemColors.Control
        Me.CheckMkDirAuto.Checked = True
        Me.CheckMkDirAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckMkDirAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckMkDirAuto.Enabled = False
        Me.CheckMkDirAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckMkDirAuto.Location = New System.Drawing.Point(216, 64)
        Me.CheckMkDirAuto.Name = "CheckMkDirAuto"
        Me.CheckMkDirAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckMkDirAuto.Size = New System.Drawing.Size(261, 17)
        Me.CheckMkDirAuto.TabIndex = 18
        Me.CheckMkDirAuto.Text = "存在しない下位フォルダは自動作成する(&B)"
        Me.CheckMkDirAuto.UseVisualStyleBackColor = False
        '
        'dstDirPath
        '
        Me.dstDirPath.AcceptsReturn = True
        Me.dstDirPath.BackColor = System.Drawing.SystemColors.Window
        Me.dstDirPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.dstDirPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dstDirPath.Location = New System.Drawing.Point(128, 32)
        Me.dstDirPath.MaxLength = 0
        Me.dstDirPath.Name = "dstDirPath"
        Me.dstDirPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dstDirPath.Size = New System.Drawing.Size(353, 20)
        Me.dstDirPath.TabIndex = 16
        Me.dstDirPath.Text = "Text1"
        '
        'cmdPutDriFile
        '
        Me.cmdPutDriFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPutDriFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPutDriFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPutDriFile.Image = CType(resources.GetObject("cmdPutDriFile.Image"), System.Drawing.Image)
        Me.cmdPutDriFile.Location = New System.Drawing.Point(488, 28)
        Me.cmdPutDriFile.Name = "cmdPutDriFile"
        Me.cmdPutDriFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPutDriFile.Size = New System.Drawing.Size(21, 22)
        Me.cmdPutDriFile.TabIndex = 17
        Me.cmdPutDriFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPutDriFile.UseVisualStyleBackColor = False
        '
        'DiskSpace
        '
        Me.DiskSpace.BackColor = System.Drawing.SystemColors.Control
        Me.DiskSpace.Cursor = System.Windows.Forms.Cursors.Default
        Me.DiskSpace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DiskSpace.Location = New System.Drawing.Point(88, 64)
        Me.DiskSpace.Name = "DiskSpace"
        Me.DiskSpace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DiskSpace.Size = New System.Drawing.Size(57, 17)
        Me.DiskSpace.TabIndex = 39
        Me.DiskSpace.Text = "MB"
        Me.DiskSpace.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(24, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 17)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "空き容量"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(12, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(109, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "変換先フォルダ(&I)："
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(129, 17)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "変換先ドライブ名(&V):"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.srcDirPath)
        Me.Frame5.Controls.Add(Me.CmdFlAll)
        Me.Frame5.Controls.Add(Me.cmdGetDriFile)
        Me.Frame5.Controls.Add(Me.ChkRelPath)
        Me.Frame5.Controls.Add(Me.fileTypeList)
        Me.Frame5.Controls.Add(Me.srcFileList)
        Me.Frame5.Controls.Add(Me.srcFileName)
        Me.Frame5.Controls.Add(Me.srcDrvList)
        Me.Frame5.Controls.Add(Me.srcDirList)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me.Label1)
        Me.Frame5.Controls.Add(Me.Label3)
        Me.Frame5.Controls.Add(Me.Label6)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 64)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(517, 225)
        Me.Frame5.TabIndex = 3
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "変換元"
        '
        'srcDirPath
        '
        Me.srcDirPath.AcceptsReturn = True
        Me.srcDirPath.BackColor = System.Drawing.SystemColors.Window
        Me.srcDirPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.srcDirPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srcDirPath.Location = New System.Drawing.Point(128, 32)
        Me.srcDirPath.MaxLength = 0
        Me.srcDirPath.Name = "srcDirPath"
        Me.srcDirPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.srcDirPath.Size = New System.Drawing.Size(345, 20)
        Me.srcDirPath.TabIndex = 5
        Me.srcDirPath.Text = "Text1"
        '
        'CmdFlAll
        '
        Me.CmdFlAll.AutoSize = True
        Me.CmdFlAll.BackColor = System.Drawing.SystemColors.Control
        Me.CmdFlAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdFlAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdFlAll.Location = New System.Drawing.Point(88, 176)
        Me.CmdFlAll.Name = "CmdFlAll"
        Me.CmdFlAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdFlAll.Size = New System.Drawing.Size(114, 25)
        Me.CmdFlAll.TabIndex = 10
        Me.CmdFlAll.Text = "フォルダ内全選択"
        Me.CmdFlAll.UseVisualStyleBackColor = False
        '
        'cmdGetDriFile
        '
        Me.cmdGetDriFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGetDriFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdGetDriFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGetDriFile.Image = CType(resources.GetObject("cmdGetDriFile.Image"), System.Drawing.Image)
        Me.cmdGetDriFile.Location = New System.Drawing.Point(488, 28)
        Me.cmdGetDriFile.Name = "cmdGetDriFile"
        Me.cmdGetDriFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdGetDriFile.Size = New System.Drawing.Size(21, 22)
        Me.cmdGetDriFile.TabIndex = 6
        Me.cmdGetDriFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdGetDriFile.UseVisualStyleBackColor = False
        '
        'ChkRelPath
        '
        Me.ChkRelPath.AutoSize = True
        Me.ChkRelPath.BackColor = System.Drawing.SystemColors.Control
        Me.ChkRelPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkRelPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkRelPath.Location = New System.Drawing.Point(16, 64)
        Me.ChkRelPath.Name = "ChkRelPath"
        Me.ChkRelPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkRelPath.Size = New System.Drawing.Size(172, 17)
        Me.ChkRelPath.TabIndex = 7
        Me.ChkRelPath.Text = "下位フォルダも変換する(&A)"
        Me.ChkRelPath.UseVisualStyleBackColor = False
        '
        'fileTypeList
        '
        Me.fileTypeList.BackColor = System.Drawing.SystemColors.Window
        Me.fileTypeList.Cursor = System.Windows.Forms.Cursors.Default
        Me.fileTypeList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fileTypeList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fileTypeList.Items.AddRange(New Object() {"*.MDG", "*.PIW", "*.DXF", "*.DWG", "*.PI3", "*.PR3", "*.SY3", "*.SYW", "*.SYD"})
        Me.fileTypeList.Location = New System.Drawing.Point(16, 128)
        Me.fileTypeList.Name = "fileTypeList"
        Me.fileTypeList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fileTypeList.Size = New System.Drawing.Size(145, 21)
        Me.fileTypeList.TabIndex = 9
        '
        'srcFileList
        '
        Me.srcFileList.BackColor = System.Drawing.SystemColors.Window
        Me.srcFileList.Cursor = System.Windows.Forms.Cursors.Default
        Me.srcFileList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srcFileList.FormattingEnabled = True
        Me.srcFileList.Location = New System.Drawing.Point(208, 80)
        Me.srcFileList.Name = "srcFileList"
        Me.srcFileList.Pattern = "*.*"
        Me.srcFileList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.srcFileList.Size = New System.Drawing.Size(273, 134)
        Me.srcFileList.TabIndex = 12
        '
        'srcFileName
        '
        Me.srcFileName.AcceptsReturn = True
        Me.srcFileName.BackColor = System.Drawing.SystemColors.Window
        Me.srcFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.srcFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srcFileName.Location = New System.Drawing.Point(8, 248)
        Me.srcFileName.MaxLength = 0
        Me.srcFileName.Name = "srcFileName"
        Me.srcFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.srcFileName.Size = New System.Drawing.Size(145, 20)
        Me.srcFileName.TabIndex = 36
        Me.srcFileName.Text = "*.PIW"
        Me.srcFileName.Visible = False
        '
        'srcDrvList
        '
        Me.srcDrvList.BackColor = System.Drawing.SystemColors.Window
        Me.srcDrvList.Cursor = System.Windows.Forms.Cursors.Default
        Me.srcDrvList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srcDrvList.FormattingEnabled = True
        Me.srcDrvList.Location = New System.Drawing.Point(8, 204)
        Me.srcDrvList.Name = "srcDrvList"
        Me.srcDrvList.Size = New System.Drawing.Size(153, 21)
        Me.srcDrvList.TabIndex = 34
        Me.srcDrvList.Visible = False
        '
        'srcDirList
        '
        Me.srcDirList.BackColor = System.Drawing.SystemColors.Window
        Me.srcDirList.Cursor = System.Windows.Forms.Cursors.Default
        Me.srcDirList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.srcDirList.FormattingEnabled = True
        Me.srcDirList.IntegralHeight = False
        Me.srcDirList.Location = New System.Drawing.Point(8, 168)
        Me.srcDirList.Name = "srcDirList"
        Me.srcDirList.Size = New System.Drawing.Size(153, 21)
        Me.srcDirList.TabIndex = 33
        Me.srcDirList.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(145, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ファイルの種類(&T):"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(280, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(147, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "変換元ファイル名(&S):"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "変換元ドライブ名(&R):"
        Me.Label3.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(12, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "変換元フォルダ(&D)："
        '
        'ProcBar
        '
        Me.ProcBar.Location = New System.Drawing.Point(84, 388)
        Me.ProcBar.Name = "ProcBar"
        Me.ProcBar.OcxState = CType(resources.GetObject("ProcBar.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ProcBar.Size = New System.Drawing.Size(393, 17)
        Me.ProcBar.TabIndex = 41
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(636, 8)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(65, 57)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 47
        Me.Image1.TabStop = False
        '
        'LabelCnv
        '
        Me.LabelCnv.AutoSize = True
        Me.LabelCnv.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCnv.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCnv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCnv.Location = New System.Drawing.Point(12, 388)
        Me.LabelCnv.Name = "LabelCnv"
        Me.LabelCnv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCnv.Size = New System.Drawing.Size(72, 13)
        Me.LabelCnv.TabIndex = 42
        Me.LabelCnv.Text = "変換処理中"
        Me.LabelCnv.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(749, 428)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(166, 134)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "M-Draf データコンバータ"
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.ProcBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
