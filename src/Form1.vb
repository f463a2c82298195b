' Starts the program and holds the form's default instance, VB6 style, along with its controls.
' The shared Main runs a new Form1 as the application's message loop. The constructor registers a
' default instance before it builds the controls, and Dispose releases the designer's component
' container before the base form. The form also keeps a file name and a late-bound Access
' application object.
Option Strict Off
Imports ADODB ' ADODBへの参照を追加（.NETのタブ）
Imports DAO

#If OfficeXP = False Then
Imports Microsoft.Vbe.Interop
#End If

Partial Friend Class Form1
	Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' ActiveX controls such as the common dialog need a single-threaded apartment, so the entry
	''' point is marked STAThread.
	''' </summary>
	<System.STAThread()> _
	Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New Form1())
	End Sub

	Public Sub New()
		MyBase.New()
		' Only the first qualifying instance becomes the default, and later instances leave it
		' unchanged.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If reading the entry point throws, the empty Catch keeps construction going and
				' the default stays unset.
				Try
					'スタートアップ フォームでは、最初に作成されたインスタンスが既定のインスタンスになります。
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' The component container is released only on an explicit Dispose, not on the finalizer
		' path.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です｡
    Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます｡
	'コード エディタを使って変更しないでください。
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents ChkPXD As System.Windows.Forms.CheckBox
    Public WithEvents _Opt_1 As System.Windows.Forms.RadioButton
    Public WithEvents Opt As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _Opt_0 As System.Windows.Forms.RadioButton
    Public WithEvents cmdConvert As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents lstMessage As System.Windows.Forms.CheckedListBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents txtUserName As System.Windows.Forms.TextBox
    Public WithEvents txtPass As System.Windows.Forms.TextBox
    Public WithEvents 認証チェック As System.Windows.Forms.CheckBox
    Public WithEvents ChkJAVA As System.Windows.Forms.CheckBox
    Public WithEvents dlgCommonDialog As AxMSComDlg.AxCommonDialog
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CmdEnd As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' Shared by every Form1 instance and assigned only inside the constructor.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Form1
    Private Shared m_InitializingDefInstance As Boolean

	Private fileName As String

    '-- DAO Interop Assembly(Versions = 3.6)を使用-------------------------------------
    Private objAccess As Object = UpgradeSupport.AccessApplication_definst    'アクセスDB用オブジェクト変数
    '------------------------------------------------------------
End Class
