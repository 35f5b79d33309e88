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
