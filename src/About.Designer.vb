<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class About
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblCopyRights As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents linklblEvtaro As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lnklblComments As System.Windows.Forms.LinkLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblCopyRights = New System.Windows.Forms.Label
        Me.linklblEvtaro = New System.Windows.Forms.LinkLabel
        Me.lnklblComments = New System.Windows.Forms.LinkLabel
        Me.cmdOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Text = "System Information"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(48, 26)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(200, 16)
        '
        'lblCopyRights
        '
        Me.lblCopyRights.Location = New System.Drawing.Point(48, 44)
        Me.lblCopyRights.Name = "lblCopyRights"
        Me.lblCopyRights.Size = New System.Drawing.Size(200, 16)
        Me.lblCopyRights.Text = "All rights reserved."
        '
        'linklblEvtaro
        '
        Me.linklblEvtaro.Location = New System.Drawing.Point(48, 64)
        Me.linklblEvtaro.Name = "linklblEvtaro"
        Me.linklblEvtaro.Size = New System.Drawing.Size(200, 16)
        Me.linklblEvtaro.TabIndex = 1
        Me.linklblEvtaro.Text = "Visit the web site"
        '
        'lnklblComments
        '
        Me.lnklblComments.Location = New System.Drawing.Point(8, 88)
        Me.lnklblComments.Name = "lnklblComments"
        Me.lnklblComments.Size = New System.Drawing.Size(264, 32)
        Me.lnklblComments.TabIndex = 2
        Me.lnklblComments.Text = "Please send comments: click here to write us your questions and suggestions"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(104, 128)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(72, 24)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "OK"
        '
        'About
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(280, 160)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdOk, Me.lnklblComments, Me.linklblEvtaro, Me.lblCopyRights, Me.lblVersion, Me.Label1, Me.PictureBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.ResumeLayout(False)

    End Sub

End Class
