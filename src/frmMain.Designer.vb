Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.File = New System.Windows.Forms.MenuItem
        Me.mnuPrintPreview = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.tbButtons = New System.Windows.Forms.ToolBar
        Me.tbnLogOff = New System.Windows.Forms.ToolBarButton
        Me.tbnShutDown = New System.Windows.Forms.ToolBarButton
        Me.tbnRestart = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbnMode = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.lbSysInfo = New System.Windows.Forms.ListBox
        Me.TabControl2 = New System.Windows.Forms.TabControl
        Me.tabSystem = New System.Windows.Forms.TabPage
        Me.tvSystem = New System.Windows.Forms.TreeView
        Me.tabDisplay = New System.Windows.Forms.TabPage
        Me.tvDisplay = New System.Windows.Forms.TreeView
        Me.tabPrinters = New System.Windows.Forms.TabPage
        Me.tvPrinters = New System.Windows.Forms.TreeView
        Me.tabMemory = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTotalPhysical = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtAvailablePhysical = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMaxVirtual = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAvailableVirtual = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtMemInUse = New System.Windows.Forms.TextBox
        Me.tabHotFixes = New System.Windows.Forms.TabPage
        Me.tvHotFixes = New System.Windows.Forms.TreeView
        Me.tabNetworkCards = New System.Windows.Forms.TabPage
        Me.tvNetworkCards = New System.Windows.Forms.TreeView
        Me.tabHDD = New System.Windows.Forms.TabPage
        Me.tvDrives = New System.Windows.Forms.TreeView
        Me.tabStartup = New System.Windows.Forms.TabPage
        Me.tvStartup = New System.Windows.Forms.TreeView
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.sbStatusBar = New System.Windows.Forms.StatusBar
        Me.lnklblEvtaro = New System.Windows.Forms.LinkLabel
        Me.ActionTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.notifyicon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.TabControl2.SuspendLayout()
        Me.tabMemory.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.File, Me.MenuItem2})
        '
        'File
        '
        Me.File.Index = 0
        Me.File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPrintPreview, Me.mnuExit})
        Me.File.Text = "&File"
        '
        'mnuPrintPreview
        '
        Me.mnuPrintPreview.Index = 0
        Me.mnuPrintPreview.Text = "Print Pre&view"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 1
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        Me.MenuItem2.Text = "&Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Text = "&About"
        '
        'tbButtons
        '
        Me.tbButtons.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.tbButtons.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbnLogOff, Me.tbnShutDown, Me.tbnRestart, Me.ToolBarButton1, Me.tbnMode, Me.ToolBarButton5})
        Me.tbButtons.ButtonSize = New System.Drawing.Size(80, 22)
        Me.tbButtons.DropDownArrows = True
        Me.tbButtons.Location = New System.Drawing.Point(0, 0)
        Me.tbButtons.Name = "tbButtons"
        Me.tbButtons.ShowToolTips = True
        Me.tbButtons.Size = New System.Drawing.Size(632, 28)
        Me.tbButtons.TabIndex = 0
        Me.tbButtons.TextAlign = System.Windows.Forms.ToolBarTextAlign.Right
        '
        'tbnLogOff
        '
        Me.tbnLogOff.Tag = 0
        Me.tbnLogOff.Text = "Log off"
        Me.tbnLogOff.ToolTipText = "Log off at a chosen time"
        '
        'tbnShutDown
        '
        Me.tbnShutDown.Tag = 1
        Me.tbnShutDown.Text = "Shut down"
        Me.tbnShutDown.ToolTipText = "Shut down at a chosen time"
        '
        'tbnRestart
        '
        Me.tbnRestart.Tag = 2
        Me.tbnRestart.Text = "Restart"
        Me.tbnRestart.ToolTipText = "Restart at a chosen time"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbnMode
        '
        Me.tbnMode.Tag = 3
        Me.tbnMode.Text = "List / Tabs"
        Me.tbnMode.ToolTipText = "Switch between the list and the tabs"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'lbSysInfo
        '
        Me.lbSysInfo.HorizontalScrollbar = True
        Me.lbSysInfo.Location = New System.Drawing.Point(0, 28)
        Me.lbSysInfo.Name = "lbSysInfo"
        Me.lbSysInfo.Size = New System.Drawing.Size(632, 403)
        Me.lbSysInfo.TabIndex = 1
        Me.lbSysInfo.UseTabStops = True
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.AddRange(New System.Windows.Forms.Control() {Me.tabSystem, Me.tabDisplay, Me.tabPrinters, Me.tabMemory, Me.tabHotFixes, Me.tabNetworkCards, Me.tabHDD, Me.tabStartup})
        Me.TabControl2.Location = New System.Drawing.Point(0, 28)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(632, 403)
        Me.TabControl2.TabIndex = 2
        '
        'tabSystem
        '
        Me.tabSystem.Controls.Add(Me.tvSystem)
        Me.tabSystem.Name = "tabSystem"
        Me.tabSystem.Text = "System"
        '
        'tvSystem
        '
        Me.tvSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSystem.Name = "tvSystem"
        Me.tvSystem.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("System Information")})
        '
        'tabDisplay
        '
        Me.tabDisplay.Controls.Add(Me.tvDisplay)
        Me.tabDisplay.Name = "tabDisplay"
        Me.tabDisplay.Text = "Display"
        '
        'tvDisplay
        '
        Me.tvDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDisplay.Name = "tvDisplay"
        Me.tvDisplay.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Device information")})
        '
        'tabPrinters
        '
        Me.tabPrinters.Controls.Add(Me.tvPrinters)
        Me.tabPrinters.Name = "tabPrinters"
        Me.tabPrinters.Text = "Printers"
        '
        'tvPrinters
        '
        Me.tvPrinters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvPrinters.Name = "tvPrinters"
        Me.tvPrinters.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Printer(s) installed")})
        '
        'tabMemory
        '
        Me.tabMemory.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtTotalPhysical, Me.Label2, Me.txtAvailablePhysical, Me.Label3, Me.txtMaxVirtual, Me.Label4, Me.txtAvailableVirtual, Me.Label5, Me.txtMemInUse})
        Me.tabMemory.Name = "tabMemory"
        Me.tabMemory.Text = "Memory"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.Text = "Total Physical Memory:"
        '
        'txtTotalPhysical
        '
        Me.txtTotalPhysical.Location = New System.Drawing.Point(184, 16)
        Me.txtTotalPhysical.Name = "txtTotalPhysical"
        Me.txtTotalPhysical.ReadOnly = True
        Me.txtTotalPhysical.Size = New System.Drawing.Size(120, 20)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.Text = "Available Physical Memory:"
        '
        'txtAvailablePhysical
        '
        Me.txtAvailablePhysical.Location = New System.Drawing.Point(184, 48)
        Me.txtAvailablePhysical.Name = "txtAvailablePhysical"
        Me.txtAvailablePhysical.ReadOnly = True
        Me.txtAvailablePhysical.Size = New System.Drawing.Size(120, 20)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 16)
        Me.Label3.Text = "Virtual Memory: Max Size:"
        '
        'txtMaxVirtual
        '
        Me.txtMaxVirtual.Location = New System.Drawing.Point(184, 80)
        Me.txtMaxVirtual.Name = "txtMaxVirtual"
        Me.txtMaxVirtual.ReadOnly = True
        Me.txtMaxVirtual.Size = New System.Drawing.Size(120, 20)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(160, 16)
        Me.Label4.Text = "Available Virtual Memory:"
        '
        'txtAvailableVirtual
        '
        Me.txtAvailableVirtual.Location = New System.Drawing.Point(184, 112)
        Me.txtAvailableVirtual.Name = "txtAvailableVirtual"
        Me.txtAvailableVirtual.ReadOnly = True
        Me.txtAvailableVirtual.Size = New System.Drawing.Size(120, 20)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(160, 16)
        Me.Label5.Text = "Virtual Memory: In Use:"
        '
        'txtMemInUse
        '
        Me.txtMemInUse.Location = New System.Drawing.Point(184, 144)
        Me.txtMemInUse.Name = "txtMemInUse"
        Me.txtMemInUse.ReadOnly = True
        Me.txtMemInUse.Size = New System.Drawing.Size(120, 20)
        '
        'tabHotFixes
        '
        Me.tabHotFixes.Controls.Add(Me.tvHotFixes)
        Me.tabHotFixes.Name = "tabHotFixes"
        Me.tabHotFixes.Text = "HotFixes"
        '
        'tvHotFixes
        '
        Me.tvHotFixes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvHotFixes.Name = "tvHotFixes"
        Me.tvHotFixes.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("HotFix(s) installed")})
        '
        'tabNetworkCards
        '
        Me.tabNetworkCards.Controls.Add(Me.tvNetworkCards)
        Me.tabNetworkCards.Name = "tabNetworkCards"
        Me.tabNetworkCards.Text = "Network Cards"
        '
        'tvNetworkCards
        '
        Me.tvNetworkCards.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvNetworkCards.Name = "tvNetworkCards"
        Me.tvNetworkCards.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Network Card(s) installed")})
        '
        'tabHDD
        '
        Me.tabHDD.Controls.Add(Me.tvDrives)
        Me.tabHDD.Name = "tabHDD"
        Me.tabHDD.Text = "Drives"
        '
        'tvDrives
        '
        Me.tvDrives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDrives.Name = "tvDrives"
        Me.tvDrives.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Disk Drive(s) installed")})
        '
        'tabStartup
        '
        Me.tabStartup.Controls.Add(Me.tvStartup)
        Me.tabStartup.Name = "tabStartup"
        Me.tabStartup.Text = "Startup"
        '
        'tvStartup
        '
        Me.tvStartup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStartup.Name = "tvStartup"
        Me.tvStartup.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Scheduled Programs")})
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(472, 434)
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(152, 16)
        Me.ProgressBar1.TabIndex = 3
        '
        'sbStatusBar
        '
        Me.sbStatusBar.Location = New System.Drawing.Point(0, 431)
        Me.sbStatusBar.Name = "sbStatusBar"
        Me.sbStatusBar.Size = New System.Drawing.Size(632, 22)
        Me.sbStatusBar.TabIndex = 4
        Me.sbStatusBar.Text = "Ready"
        '
        'lnklblEvtaro
        '
        Me.lnklblEvtaro.Location = New System.Drawing.Point(552, 6)
        Me.lnklblEvtaro.Name = "lnklblEvtaro"
        Me.lnklblEvtaro.Size = New System.Drawing.Size(70, 16)
        Me.lnklblEvtaro.TabIndex = 5
        Me.lnklblEvtaro.Text = "Home page"
        '
        'ActionTimer
        '
        Me.ActionTimer.Interval = 1000
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lnklblEvtaro, Me.ProgressBar1, Me.TabControl2, Me.lbSysInfo, Me.sbStatusBar, Me.tbButtons})
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Information"
        Me.TabControl2.ResumeLayout(False)
        Me.tabMemory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents txtTotalPhysical As System.Windows.Forms.TextBox
    Friend WithEvents tvPrinters As System.Windows.Forms.TreeView
    Friend WithEvents txtAvailablePhysical As System.Windows.Forms.TextBox
    Friend WithEvents txtAvailableVirtual As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxVirtual As System.Windows.Forms.TextBox
    Friend WithEvents tvStartup As System.Windows.Forms.TreeView
    Friend WithEvents txtMemInUse As System.Windows.Forms.TextBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents lnklblEvtaro As System.Windows.Forms.LinkLabel
    Friend WithEvents tvHotFixes As System.Windows.Forms.TreeView
    Friend WithEvents tvNetworkCards As System.Windows.Forms.TreeView
    Friend WithEvents tvDisplay As System.Windows.Forms.TreeView
    Friend WithEvents tvDrives As System.Windows.Forms.TreeView
    Friend WithEvents tvSystem As System.Windows.Forms.TreeView
    Friend WithEvents lbSysInfo As System.Windows.Forms.ListBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents File As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbtnLogOff As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbtnShutDown As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbtnRestart As System.Windows.Forms.ToolBarButton
    Friend WithEvents ActionTimer As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuPrintPreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents sbStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents notifyicon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabDisplay As System.Windows.Forms.TabPage
    Friend WithEvents tabPrinters As System.Windows.Forms.TabPage
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ImageList3 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents tbMode As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbButtons As System.Windows.Forms.ToolBar
    Friend WithEvents tabMemory As System.Windows.Forms.TabPage
    Friend WithEvents tabHotFixes As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbnMode As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbnRestart As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tabNetworkCards As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents tbnShutDown As System.Windows.Forms.ToolBarButton
    Friend WithEvents tabHDD As System.Windows.Forms.TabPage
    Friend WithEvents tabStartup As System.Windows.Forms.TabPage
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbnLogOff As System.Windows.Forms.ToolBarButton
End Class
