' Main MDI window of a controller configuration tool. On load it registers itself and its
' callbacks with Main_Work, sizes the shared configuration arrays, copies the saved connection
' settings into the toolbar and builds a default configuration through NewContr. On close it
' writes those settings back and ends the process. Opening a file goes through LoadConfigs and,
' only when that succeeds, shows the file path and sets ReadValueFlag so that UI_Set_fr_Form makes
' the page reread its values. NewContr closes the current page before it resets the shared
' configuration state.
Imports System.Windows.Forms
Imports System.Windows.Forms.ToolStripManager
Imports System.Threading
Imports System.IO.Ports
Imports System.Text.Encoding
Imports System.ComponentModel
Imports System.Resources


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-created controls. WithEvents is what lets the Handles clauses below, such as those
    ''' of the open button and menu item, bind their events.
    ''' </summary>
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StateToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ConnectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 系统工具TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents WriteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModAddrToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PortToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents PortToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RefreshToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents PicConnToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Warn1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ModAddrToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TmrAlarm As System.Windows.Forms.Timer
    Friend WithEvents 简体中文CHSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 英文EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Warn2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerMain As System.Windows.Forms.Timer
    Friend WithEvents 繁体中文ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PBIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModConnToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TXTConnToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HAT600PBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HAT600PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents 写入语言包ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents HAT660BToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT660BIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT660SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents HAT600PBIToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PIToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PBToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HAT600PSToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Its text is built from ip1 to ip4 on load, and its Addr1 to Addr4 parts are what gets saved
    ''' on close.
    ''' </summary>
    Friend WithEvents IpAddr1 As Global.UserControl.IpAddr

    Private KeyName As String
    ''' <summary>
    ''' Created with the form, so FrmMain_Load can set its Name without a Nothing check.
    ''' </summary>
    Private AdjustNode As New TreeNode
    ''' <summary>
    ''' Stays False until FrmMain_Load has finished every setup step, so it marks whether the
    ''' initial load has completed.
    ''' </summary>
    Private isLoad As Boolean = False
    ''' <summary>
    ''' Shared, so one value is held across all instances of the form rather than one per window.
    ''' </summary>
    Private Shared times As Integer
    Private ModNameflash As UShort = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Frm_MDI and the three Main_Work delegates are assigned before SysInit and the rest of setup.
    ''' Any of those steps that reach Main_Work therefore find this form's handlers already in
    ''' place.
    ''' </summary>
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Frm_MDI = Me
        Main_Work.ProgressBarShow = AddressOf _ProgressBarShow
        Main_Work.MsgboxShow = AddressOf _MsgboxShow
        Main_Work.Set_fr_Form = AddressOf _Set_fr_Form
        SysInit()
        ' ReDim without Preserve discards earlier contents and gives PY_Total elements indexed
        ' from 0. For example, a PY_Total of 100 gives indices 0 to 99.
        ReDim IndataConfig(PY_Total - 1)
        ReDim ModConfig(PY_Total - 1)
        ' Upper bound 49, so the array holds 50 elements.
        ReDim JZCSData(49)
        NorleNix.Common.inPw = New InPW
        Me.Text = My.Application.Info.Title
        IpAddr1.IpAddress = ip1 & "." & ip2 & "." & ip3 & "." & ip4
        ModAddrToolStripComboBox.Text = ModAddr
        ChangeLanguage()
        ComCheck()
        ' ifAsk is False, so the default configuration is built without a prompt and the tree and
        ' label show a model as soon as the form appears.
        NewContr(Enum_ContrName.HAT9420LT, "HAT9420LT", False)
        AdjustNode.Name = "数据校准"
        isLoad = True
        ' Started only after isLoad is True, so its ticks run against a form whose setup has
        ' finished.
        TmrAlarm.Start()
    End Sub

    ''' <summary>
    ''' The IP is read from the control's parts rather than from ip1 to ip4, so edits made in the
    ''' control are what gets persisted.
    ''' </summary>
    Private Sub FrmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Settings.ModName = ContrConfigName
        My.Settings.ModAddr = ModAddr
        My.Settings.Language = Language
        My.Settings.ComPort = ComPort
        My.Settings.BaudRate = _BaudRate
        My.Settings.Parity = _Parity
        My.Settings.ip1 = IpAddr1.Addr1
        My.Settings.ip2 = IpAddr1.Addr2
        My.Settings.ip3 = IpAddr1.Addr3
        My.Settings.ip4 = IpAddr1.Addr4
        My.Settings.Log = debugFlag
        ' Must run before End, because End stops the process and no later code gets the chance to
        ' save.
        My.Settings.Save()
        '关闭多发生在通讯等待的DoEvents中，之后主定时器又被打开，消息循环不会结束，所以在此结束程序
        End
    End Sub

    ''' <summary>
    ''' Both the toolbar button and the menu item route here. Cancelling the dialog, or a False from
    ''' LoadConfigs, exits before the path display or any flag changes.
    ''' </summary>
    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click, OpenToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog()
        ofd.Filter = "Config Files (*.hgm)|*.hgm"
        If ofd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If Not LoadConfigs(ofd.FileName) Then Exit Sub
        ToolStripTextBox4.Text = ofd.FileName
        ToolStripLabel4.Visible = True
        ToolStripTextBox4.Visible = True
        ' The Tag is held True only while Label2 is rewritten and set back to False right after,
        ' so other code can see that the change came from here.
        ComboBox1.Tag = True
        Label2.Text = ContrConfigName
        ComboBox1.Tag = False
        '页面重新读取新的配置
        ReadValueFlag = True
        ' Runs after ReadValueFlag is set, so the refresh picks up the newly loaded configuration.
        UI_Set_fr_Form()
    End Sub

    '在Mono上自动大小的最大化子窗体不会绘制，子窗体激活后取消自动大小
    Private Sub FrmMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.AutoSize = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' New configuration of the given model: factory defaults, no file, no picture, descriptions
    ''' cleared. ifAsk asks the user first.
    ''' </summary>
    Friend Sub NewContr(ByVal contr As Enum_ContrName, ByVal ContrName As String, ByVal ifAsk As Boolean)
        ' AndAlso short-circuits, so with ifAsk False no message box appears. Anything other than
        ' OK leaves the current configuration untouched.
        If ifAsk AndAlso MsgBox(Info(info_Text.新建), MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Info(info_Text.警告)) <> MsgBoxResult.Ok Then Exit Sub
        '先关闭当前页面，它关闭时写回的旧值不会盖过默认值
        If fr IsNot Nothing Then fr.Close()
        ' Cleared after Close so later code sees no open page until one is created again.
        fr = Nothing
        ' Only one enum value has an initialiser here. Any other value skips it and copies
        ' InitConfig as it already stands.
        Select Case contr
            Case Enum_ContrName.HAT9420LT
                IndataConfig_Init()
        End Select
        ' The name goes into InitValue(0) and ContrConfigName before InitConfig is copied into
        ' IndataConfig from index 0. CopyTo throws if IndataConfig is shorter than InitConfig.
        InitValue(0) = ContrName
        ContrConfigName = ContrName
        InitConfig.CopyTo(IndataConfig, 0)
        RestoreInitPassword()
        ' All three description strings are emptied so nothing from the previous configuration
        ' carries over.
        Config_string.控制器描述1 = ""
        Config_string.控制器描述2 = ""
        Config_string.控制器描述3 = ""
        ' The picture data and isLoadPicture are reset together, so a new configuration starts
        ' with no picture loaded.
        PicDefine.ListPicDataStr.Clear()
        isLoadPicture = False
        ' A new configuration has no file yet, so the path box is emptied and both it and its
        ' label are hidden, the reverse of what a successful open does.
        ToolStripTextBox4.Text = ""
        ToolStripLabel4.Visible = False
        ToolStripTextBox4.Visible = False
        ComboBox1.Tag = True
        Label2.Text = ContrName
        ComboBox1.Tag = False
        ReadValueFlag = True
        ' The tree is rebuilt before Nodes(0) is expanded. Indexing Nodes(0) needs at least one
        ' root node and raises ArgumentOutOfRangeException otherwise.
        _ChangeTreeview()
        TreeView1.Nodes(0).Expand()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
