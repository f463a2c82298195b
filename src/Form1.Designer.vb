Option Strict Off
Option Explicit On

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip1.Active = True
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdEnd = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._Opt_1 = New System.Windows.Forms.RadioButton
        Me._Opt_0 = New System.Windows.Forms.RadioButton
        Me.ChkJAVA = New System.Windows.Forms.CheckBox
        Me.ChkPXD = New System.Windows.Forms.CheckBox
        Me.dlgCommonDialog = New AxMSComDlg.AxCommonDialog
        Me.認証チェック = New System.Windows.Forms.CheckBox
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.lstMessage = New System.Windows.Forms.CheckedListBox
        Me.cmdConvert = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Opt = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        CType(Me.dlgCommonDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Opt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "AccessPdx　V1.0"
        Me.ClientSize = New System.Drawing.Size(669, 430)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "Form1"
        Me.Picture1.Size = New System.Drawing.Size(190, 37)
        Me.Picture1.Location = New System.Drawing.Point(152, 9)
        Me.Picture1.BackgroundImage = CType(resources.GetObject("Picture1.BackgroundImage"), System.Drawing.Image)
        Me.Picture1.TabIndex = 15
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.None
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.CausesValidation = True
        Me.Picture1.Enabled = True
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = True
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Name = "Picture1"
        Me.Label3.Text = "AccessPdx"
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 18, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label3.Size = New System.Drawing.Size(141, 21)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.TabIndex = 16
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Enabled = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = False
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.CmdEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CmdEnd.Text = "終了"
        Me.CmdEnd.Size = New System.Drawing.Size(108, 34)
        Me.CmdEnd.Location = New System.Drawing.Point(392, 363)
        Me.CmdEnd.TabIndex = 14
        Me.CmdEnd.BackColor = System.Drawing.SystemColors.Control
        Me.CmdEnd.CausesValidation = True
        Me.CmdEnd.Enabled = True
        Me.CmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdEnd.TabStop = True
        Me.CmdEnd.Name = "CmdEnd"
        Me.Frame1.Size = New System.Drawing.Size(267, 244)
        Me.Frame1.Location = New System.Drawing.Point(387, 94)
        Me.Frame1.TabIndex = 9
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Enabled = True
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Visible = True
        Me.Frame1.Name = "Frame1"
        Me._Opt_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Opt_1.Text = "詳細繰返しを取得データで作成"
        Me._Opt_1.Size = New System.Drawing.Size(224, 21)
        Me._Opt_1.Location = New System.Drawing.Point(18, 100)
        Me._Opt_1.TabIndex = 13
        Me._Opt_1.Visible = False
        Me._Opt_1.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Opt_1.BackColor = System.Drawing.SystemColors.Control
        Me._Opt_1.CausesValidation = True
        Me._Opt_1.Enabled = True
        Me._Opt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt_1.Appearance = System.Windows.Forms.Appearance.Normal
        Me._Opt_1.TabStop = True
        Me._Opt_1.Checked = False
        Me._Opt_1.Name = "_Opt_1"
        Me._Opt_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Opt_0.Text = "詳細繰返しをField名で作成"
        Me._Opt_0.Size = New System.Drawing.Size(224, 21)
        Me._Opt_0.Location = New System.Drawing.Point(18, 78)
        Me._Opt_0.TabIndex = 12
        Me._Opt_0.Checked = True
        Me._Opt_0.Visible = False
        Me._Opt_0.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._Opt_0.BackColor = System.Drawing.SystemColors.Control
        Me._Opt_0.CausesValidation = True
        Me._Opt_0.Enabled = True
        Me._Opt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Opt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Opt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Opt_0.Appearance = System.Windows.Forms.Appearance.Normal
        Me._Opt_0.TabStop = True
        Me._Opt_0.Name = "_Opt_0"
        Me.ChkJAVA.Text = "JAVAコード作成"
        Me.ChkJAVA.Size = New System.Drawing.Size(216, 17)
        Me.ChkJAVA.Location = New System.Drawing.Point(21, 40)
        Me.ChkJAVA.TabIndex = 11
        Me.ChkJAVA.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkJAVA.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkJAVA.BackColor = System.Drawing.SystemColors.Control
        Me.ChkJAVA.CausesValidation = True
        Me.ChkJAVA.Enabled = True
        Me.ChkJAVA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkJAVA.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkJAVA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkJAVA.Appearance = System.Windows.Forms.Appearance.Normal
        Me.ChkJAVA.TabStop = True
        Me.ChkJAVA.Visible = True
        Me.ChkJAVA.Name = "ChkJAVA"
        Me.ChkPXD.Text = "PXDファイル作成"
        Me.ChkPXD.Size = New System.Drawing.Size(179, 19)
        Me.ChkPXD.Location = New System.Drawing.Point(22, 17)
        Me.ChkPXD.TabIndex = 10
        Me.ChkPXD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPXD.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ChkPXD.BackColor = System.Drawing.SystemColors.Control
        Me.ChkPXD.CausesValidation = True
        Me.ChkPXD.Enabled = True
        Me.ChkPXD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkPXD.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkPXD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkPXD.Appearance = System.Windows.Forms.Appearance.Normal
        Me.ChkPXD.TabStop = True
        Me.ChkPXD.Visible = True
        Me.ChkPXD.Name = "ChkPXD"
        Me.dlgCommonDialog.OcxState = CType(resources.GetObject("dlgCommonDialog.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dlgCommonDialog.Location = New System.Drawing.Point(168, 7)
        Me.dlgCommonDialog.Name = "dlgCommonDialog"
        Me.認証チェック.Text = "帳票に認証を付加する"
        Me.認証チェック.Size = New System.Drawing.Size(282, 21)
        Me.認証チェック.Location = New System.Drawing.Point(371, 4)
        Me.認証チェック.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.認証チェック, "帳票に認証機能を付加する場合、チェックする")
        Me.認証チェック.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.認証チェック.BackColor = System.Drawing.SystemColors.Control
        Me.認証チェック.CausesValidation = True
        Me.認証チェック.Enabled = True
        Me.認証チェック.ForeColor = System.Drawing.SystemColors.ControlText
        Me.認証チェック.Cursor = System.Windows.Forms.Cursors.Default
        Me.認証チェック.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.認証チェック.Appearance = System.Windows.Forms.Appearance.Normal
        Me.認証チェック.TabStop = True
        Me.認証チェック.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.認証チェック.Visible = True
        Me.認証チェック.Name = "認証チェック"
        Me.txtPass.AutoSize = False
        Me.txtPass.Size = New System.Drawing.Size(183, 18)
        Me.txtPass.Location = New System.Drawing.Point(473, 64)
        Me.txtPass.TabIndex = 5
        Me.txtPass.Text = "YOUR_PASSWORD"
        Me.txtPass.AcceptsReturn = True
        Me.txtPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPass.BackColor = System.Drawing.SystemColors.Window
        Me.txtPass.CausesValidation = True
        Me.txtPass.Enabled = True
        Me.txtPass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPass.HideSelection = True
        Me.txtPass.ReadOnly = False
        Me.txtPass.Maxlength = 0
        Me.txtPass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPass.MultiLine = False
        Me.txtPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPass.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtPass.TabStop = True
        Me.txtPass.Visible = True
        Me.txtPass.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPass.Name = "txtPass"
        Me.txtUserName.AutoSize = False
        Me.txtUserName.Size = New System.Drawing.Size(179, 22)
        Me.txtUserName.Location = New System.Drawing.Point(474, 31)
        Me.txtUserName.TabIndex = 4
        Me.txtUserName.Text = "demouser"
        Me.txtUserName.AcceptsReturn = True
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.CausesValidation = True
        Me.txtUserName.Enabled = True
        Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserName.HideSelection = True
        Me.txtUserName.ReadOnly = False
        Me.txtUserName.Maxlength = 0
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserName.MultiLine = False
        Me.txtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtUserName.TabStop = True
        Me.txtUserName.Visible = True
        Me.txtUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUserName.Name = "txtUserName"
        Me.Text1.AutoSize = False
        Me.Text1.Size = New System.Drawing.Size(364, 21)
        Me.Text1.Location = New System.Drawing.Point(9, 51)
        Me.Text1.TabIndex = 3
        Me.Text1.AcceptsReturn = True
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.CausesValidation = True
        Me.Text1.Enabled = True
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.HideSelection = True
        Me.Text1.ReadOnly = False
        Me.Text1.Maxlength = 0
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.MultiLine = False
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Text1.TabStop = True
        Me.Text1.Visible = True
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Text1.Name = "Text1"
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command2.Text = "レポート取得"
        Me.Command2.Size = New System.Drawing.Size(129, 30)
        Me.Command2.Location = New System.Drawing.Point(12, 14)
        Me.Command2.TabIndex = 2
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.CausesValidation = True
        Me.Command2.Enabled = True
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.TabStop = True
        Me.Command2.Name = "Command2"
        Me.lstMessage.Size = New System.Drawing.Size(363, 270)
        Me.lstMessage.Location = New System.Drawing.Point(11, 78)
        Me.lstMessage.TabIndex = 1
        Me.lstMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lstMessage.BackColor = System.Drawing.SystemColors.Window
        Me.lstMessage.CausesValidation = True
        Me.lstMessage.Enabled = True
        Me.lstMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstMessage.IntegralHeight = True
        Me.lstMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstMessage.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.lstMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstMessage.Sorted = False
        Me.lstMessage.TabStop = True
        Me.lstMessage.Visible = True
        Me.lstMessage.MultiColumn = False
        Me.lstMessage.Name = "lstMessage"
        Me.cmdConvert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdConvert.Text = "作成"
        Me.cmdConvert.Enabled = False
        Me.cmdConvert.Size = New System.Drawing.Size(133, 35)
        Me.cmdConvert.Location = New System.Drawing.Point(518, 364)
        Me.cmdConvert.TabIndex = 0
        Me.cmdConvert.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConvert.CausesValidation = True
        Me.cmdConvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConvert.TabStop = True
        Me.cmdConvert.Name = "cmdConvert"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label2.Text = "PASSWORD"
        Me.Label2.Size = New System.Drawing.Size(86, 16)
        Me.Label2.Location = New System.Drawing.Point(377, 66)
        Me.Label2.TabIndex = 8
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Text = "USER　NAME"
        Me.Label1.Size = New System.Drawing.Size(83, 15)
        Me.Label1.Location = New System.Drawing.Point(384, 37)
        Me.Label1.TabIndex = 7
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Controls.Add(Picture1)
        Me.Controls.Add(CmdEnd)
        Me.Controls.Add(Frame1)
        Me.Controls.Add(dlgCommonDialog)
        Me.Controls.Add(認証チェック)
        Me.Controls.Add(txtPass)
        Me.Controls.Add(txtUserName)
        Me.Controls.Add(Text1)
        Me.Controls.Add(Command2)
        Me.Controls.Add(lstMessage)
        Me.Controls.Add(cmdConvert)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Label1)
        Me.Picture1.Controls.Add(Label3)
        Me.Frame1.Controls.Add(_Opt_1)
        Me.Frame1.Controls.Add(_Opt_0)
        Me.Frame1.Controls.Add(ChkJAVA)
        Me.Frame1.Controls.Add(ChkPXD)
        Opt.SetIndex(_Opt_1, CType(1, Short))
        Opt.SetIndex(_Opt_0, CType(0, Short))
        CType(Me.Opt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dlgCommonDialog, System.ComponentModel.ISupportInitialize).EndInit()
    End Sub
#End Region
End Class
