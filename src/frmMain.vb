' Collects details about the local machine and shows them in one of two views: a flat text list
' whose every line is also written to a per-computer text file, or a set of tree views spread over
' tabs. GetSystemInformation is the hub that form load, F5 and the view-toggle toolbar button all
' reach; it opens the status file, runs CreateReport or PopulateTabs according to bListMode, and
' then closes the file. write_status is the only path by which list lines and file lines are
' produced, and print preview later reads that same file back page by page through pd_PrintPage.
' The other toolbar buttons pick an action code and message, ask for confirmation, then hide the
' form behind a tray icon while ActionTimer waits for vScheduledTime and calls TakeAction.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing
Imports Microsoft.Win32
Public Class frmMain
    ''' <summary>
    ''' Default form instance. The constructor sets it when the first instance is the start-up form,
    ''' and the DefInstance getter sets it when it has to build a new one.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmMain
    ''' <summary>
    ''' True only while the DefInstance getter is constructing a form. The constructor uses it to
    ''' record that form as the default, and Resize ignores events raised during that construction.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' File numbers obtained from FreeFile. hStatusFile is open only inside GetSystemInformation,
    ''' between FileOpen and FileClose, and write_status swallows any error from writing to it at
    ''' other times.
    ''' </summary>
    Public LogFile As Integer, hStatusFile As Integer
    Private printButton As Button

    ''' <summary>
    ''' Set by mnuPrintPreview_Click before printing starts and read by pd_PrintPage, which depends
    ''' on both fields, the font and the reader, being assigned first.
    ''' </summary>
    Private printFont As Font
    Private streamToPrint As IO.StreamReader
    ''' <summary>
    ''' Built from the computer name in GetSystemInformation and kept so that print preview can
    ''' reopen the same report file later.
    ''' </summary>
    Private sStatusFileName As String
    ''' <summary>
    ''' True means the list view with CreateReport, and false means the tab view with PopulateTabs.
    ''' Toolbar button tag 3 flips it.
    ''' </summary>
    Private bListMode As Boolean
    ''' <summary>
    ''' Created once along with the form, and every tab filler reads from it. CreateReport builds
    ''' its own Machine each time it runs instead.
    ''' </summary>
    Private mData As New Machine
    ''' <summary>
    ''' Form size captured at load time. It is restored when the tab view is shown, because the list
    ''' view maximizes the window.
    ''' </summary>
    Private lOldHeight, lOldWidth As Long

    ''' <summary>
    ''' Runs the message loop on a new frmMain. The single-threaded apartment is needed by Windows
    ''' Forms and by the COM FileSystemObject that FillDrivesTab creates.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmMain)
    End Sub

    Public Sub New()
        MyBase.New()
        ' A form becomes the default only if none exists yet. That happens either because
        ' DefInstance is building it, or because its type declares the assembly's entry point. The
        ' empty Catch ignores failures of the reflection lookup, such as when EntryPoint is
        ' Nothing.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AddHandler MyBase.KeyDown, AddressOf frmMain_KeyDown
    End Sub

    ''' <summary>
    ''' Builds a new default form lazily whenever there is none or the previous one has been
    ''' disposed. It sets the initializing flag around construction so the constructor records the
    ''' new form.
    ''' </summary>
    Public Shared Property DefInstance() As frmMain
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmMain()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmMain)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#Region "Main code"
    ''' <summary>
    ''' Resets shared state, saves the original size, adds the single link and produces the first
    ''' report in list view.
    ''' </summary>
    Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        iHotFixes = 0
        ' The size has to be captured before GetSystemInformation maximizes the window in list
        ' mode, otherwise the tab view would have no normal size to go back to.
        lOldHeight = Me.Height
        lOldWidth = Me.Width
        ' Add 1 link, starting from the first character of the label, 
        ' covering its whole text 
        lnklblEvtaro.Links.Add(0, 9, "www.vendor.example")

        ' Must be set before GetSystemInformation, which reads it to choose between the list and
        ' the tabs.
        bListMode = True  ' default view mode

        GetSystemInformation()
    End Sub
    Private Sub frmMain_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Resize can fire while a form is being built through DefInstance, before it is ready, so
        ' layout is skipped during that time.
        If m_InitializingDefInstance = True Then Exit Sub

        ' Keeps the link label 10 pixels from the right edge in both view modes, which is why this
        ' runs before the list-mode check.
        lnklblEvtaro.Left = Me.ClientRectangle.Width - lnklblEvtaro.Width - 10
        If Not bListMode Then
            Exit Sub
        End If
        ' Minimized windows are skipped because the client area can shrink to zero, which would
        ' give a height of 0 - 50 = -50.
        If Me.WindowState <> FormWindowState.Minimized Then
            ' The list fills the client width and leaves the bottom 50 pixels of client height
            ' uncovered.
            lbSysInfo.Width = Me.ClientRectangle.Width
            lbSysInfo.Height = Me.ClientRectangle.Height - 50
        End If
    End Sub
    Public Sub sRefresh()
        ' This method does not clear the list, so a line of 130 asterisks separates this run's
        ' lines from the earlier ones. The status file is not open at this point, so write_status
        ' ignores the failed file write.
        Call write_status(" " & New String("*"c, 130))
        ' Reset plus one step, so the bar starts visible at 3.
        Call ShowProgress(True, False)
        Call GetSystemInformation()
        Call ShowProgress(False, True)
        Me.Update()
    End Sub
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' F5 refreshes the report, as switching the view does.
        If e.KeyCode = Keys.F5 Then Call sRefresh()
    End Sub
    ''' <summary>
    ''' Appends the line to the list, mirrors it plus CRLF to the status file, then selects the
    ''' newest item so the list scrolls to it. Errors are suppressed only around the two file
    ''' writes; adding to the list and selecting raise errors as usual.
    ''' </summary>
    Public Sub write_status(ByRef s As String)
        lbSysInfo.Items.Add(s)
        On Error Resume Next
        Print(hStatusFile, s)
        Print(hStatusFile, vbCrLf)
        On Error GoTo 0

        lbSysInfo.SetSelected(lbSysInfo.Items.Count - 1, True)
    End Sub

#End Region
#Region "MISC Functions"
    ''' <summary>
    ''' Each call advances the bar by Step, which is 3 after a reset. PerformStep stops at Maximum,
    ''' so for example a value of 99 plus 3 ends at 100 rather than 102.
    ''' </summary>
    Public Sub ShowProgress(Optional ByVal bReset As Boolean = False, Optional ByVal bHide As Boolean = False)
        If bReset Then
            ProgressBar1.Step = 3
            ProgressBar1.Value = 0
        End If
        ProgressBar1.Visible = Not bHide
        ProgressBar1.PerformStep()
    End Sub

    'TimerCode

    ' Adds the icon to the System Tray.
    '
    Private Sub AddTrayIcon(Optional ByVal sText As String = "")
        ' Disposes any previous icon before a new one is made, so scheduling an action twice does
        ' not leave two icons in the tray.
        notifyicon.Dispose()

        notifyicon = New NotifyIcon()
        notifyicon.Icon = Me.Icon
        ' The tooltip carries the scheduled-action message that the toolbar handler built.
        notifyicon.Text = sText
        notifyicon.Visible = True

        ' Attach a context menu.
        Dim menuItems(3) As MenuItem
        ' Upper bound 3 means four entries. Entry 0 is the default "Stop Timer" item, and
        ' StopTimer_Clicked finds it by that index.
        menuItems(0) = New MenuItem("Stop Timer", New EventHandler(AddressOf StopTimer_Clicked))
        menuItems(0).DefaultItem = True ' default item is in Bold Face.
        menuItems(1) = New MenuItem("&About", New EventHandler(AddressOf About_Clicked))
        ' A caption of "-" makes this entry a menu separator instead of a clickable item.
        menuItems(2) = New MenuItem("-")
        menuItems(3) = New MenuItem("E&xit", New EventHandler(AddressOf Exit_Clicked))
        Dim contextMenu As ContextMenu = New ContextMenu(menuItems)
        notifyicon.ContextMenu = contextMenu
    End Sub

    ' Removes the icon from the system tray.
    Private Sub RemoveTrayIcon()
        ' Disposal errors are ignored so that removing the icon never interrupts closing the form
        ' or showing it again.
        On Error Resume Next
        notifyicon.Dispose()
        On Error GoTo 0
    End Sub

    ' Handles the About menu item of the context menu in the system tray.
    Private Sub About_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim f As New About()
        f.ShowDialog()
    End Sub

    ' Handles the Exit menu item of the context menu in the system tray.
    Private Sub Exit_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Both timers are stopped before the form closes, so no tick can reach TakeAction while
        ' the form shuts down.
        ActionTimer.Enabled = False
        Timer1.Enabled = False
        Call RemoveTrayIcon()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Cancels the scheduled action, removes the tray icon and brings the hidden form back.
    ''' </summary>
    Private Sub StopTimer_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ActionTimer.Enabled = False
        Timer1.Enabled = False
        notifyicon.ContextMenu.MenuItems(0).Visible = False
        Call RemoveTrayIcon()
        Me.Show()
    End Sub


#End Region

#Region "Getting information code"

    'File Exists Code
    Public Function exists(ByVal s As String) As Boolean
        ' Returns True only when the path can be opened for input. A missing, locked or unreadable
        ' file all give False. FileClose runs in both cases, and the final Err.Clear hides any
        ' error it raises from the caller.
        Dim hFile As Object
        On Error Resume Next
        Err.Clear()
        hFile = FreeFile()
        FileOpen(hFile, s, OpenMode.Input)
        If Err.Number = 0 Then
            exists = True
        Else
            exists = False
        End If
        FileClose(hFile)
        Err.Clear()
        On Error GoTo 0
    End Function

    ''' <summary>
    ''' Shows the control for the current mode, sets the title, recreates the status file, fills the
    ''' chosen view and finishes the progress bar. The file is open only while CreateReport or
    ''' PopulateTabs runs.
    ''' </summary>
    Private Sub GetSystemInformation()
        TabControl2.Visible = Not bListMode
        lbSysInfo.Visible = bListMode

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        sCurrentUser = GetCurrentUser()
        FormatAlphaNumericString(sCurrentUser)
        Me.Text = "Welcome " & sCurrentUser & " on " & ComputerName()
        Call GetOSInfo()
        ShowProgress()

        ' A fresh file number is taken on every run, because the previous one was closed at the
        ' end of the last run.
        hStatusFile = FreeFile()
        sStatusFileName = RTrim(ComputerName())
        FormatAlphaNumericString(sStatusFileName)
        ' The report file is the processed computer name followed by "Data.txt", given as a
        ' relative path and so resolved against the current directory.
        sStatusFileName = RTrim(sStatusFileName) & "Data.txt"
        ' Deleting the old file first makes the Append open start from an empty file, so the file
        ' holds only this run's report.
        If exists(sStatusFileName) Then Kill(sStatusFileName)
        FileOpen(hStatusFile, sStatusFileName, OpenMode.Append)

        ' In list mode the window is maximized before the report lines are written.
        If bListMode Then
            WindowState = FormWindowState.Maximized
            CreateReport()
        Else
            ' The saved size is applied before returning to Normal so the tab view does not stay
            ' at the maximized bounds.
            Me.Height = lOldHeight
            Me.Width = lOldWidth
            WindowState = FormWindowState.Normal
            PopulateTabs()
        End If

        ' Closing the file flushes the report, so print preview reads every line that was written.
        Call FileClose(hStatusFile)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' Steps until the bar reads exactly 100. This ends because PerformStep clamps at the bar's
        ' maximum, for example 99 plus 3 stops at 100.
        While ProgressBar1.Value <> 100
            ProgressBar1.PerformStep()
        End While
        ShowProgress(False, True)
        Me.Update()
    End Sub
#End Region
#Region "Toolbar Events"
    ''' <summary>
    ''' Tags 0 to 2 set an action code for TakeAction together with a message, and then ask for
    ''' confirmation. Tag 3 toggles the view and returns before the confirmation dialog. Option
    ''' Strict Off lets the Object tag be compared with integers.
    ''' </summary>
    Private Sub tbButtons_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbButtons.ButtonClick

        Select Case e.Button.Tag
            Case 0
                lAction = 0
                sAction = " The user " & sCurrentUser
                sAction = sAction & " will Log off at "
            Case 1
                lAction = 8
                sAction = " The computer " & sMachineName & " will shut down at "
            Case 2
                lAction = 2
                sAction = " The computer " & sMachineName & " will restart at "
            Case 3
                bListMode = Not bListMode
                Call sRefresh()
                Exit Sub
        End Select

        Dim F As Form = New frmConfirm
        Dim dr As DialogResult = F.ShowDialog()


        ' Only a Yes answer adds the scheduled time to the message, shows it in the tray and hides
        ' the form. Any other answer leaves the form visible.
        If dr = System.Windows.Forms.DialogResult.Yes Then
            sAction = sAction & vScheduledTime

            'Add tray icon, hide app
            AddTrayIcon(sAction)
            Me.Hide()
        End If

        ' Forms shown with ShowDialog are not disposed when they close, so the dialog is released
        ' here.
        F.Dispose()
    End Sub
#End Region
#Region "Timer Events"
    ''' <summary>
    ''' Compares the current time with vScheduledTime through late-bound Object comparison. Because
    ''' the test is &gt;=, a tick that arrives after the scheduled moment still triggers the action.
    ''' </summary>
    Private Sub ActionTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActionTimer.Tick
        Dim vNow As Object

        vNow = Now

        If vNow >= vScheduledTime Then
            Call TakeAction(lAction)
        End If
    End Sub
    ''' <summary>
    ''' Switches both timers together, matching the way the tray menu handlers turn them off.
    ''' </summary>
    Public Sub EnableTimer(Optional ByVal bEnable As Boolean = True)
        ActionTimer.Enabled = bEnable
        Timer1.Enabled = bEnable
    End Sub
#End Region

#Region "Status Bar text"
    Public Sub SetStatusBarText(ByVal sText As String)
        sbStatusBar.Text = sText
    End Sub

#End Region

    ''' <summary>
    ''' Opens the report file written by the last GetSystemInformation run, shows a preview, then
    ''' prints it. Any exception, such as the report file not existing yet, is shown in a message
    ''' box. The Finally closes the reader even when printing fails.
    ''' </summary>
    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click
        Try
            streamToPrint = New IO.StreamReader(sStatusFileName)
            Try
                ' Create the new font.
                printFont = New Font("Courier New", 10)
                ' Create a new PrintDocument to print the contents.
                Dim pd As New PrintDocument()
                AddHandler pd.PrintPage, AddressOf pd_PrintPage

                ' Set the PrintPreviewDialog caption
                PrintPreviewDialog1.Text = "System information of " & sMachineName & " for the user " & sCurrentUser

                ' Set the document to print to.
                PrintPreviewDialog1.Document = pd
                ' Show the PrintPreviewDialog modally.
                PrintPreviewDialog1.ShowDialog()

                ' The preview read the report to its end and, under Mono, leaves the document on its
                ' preview controller, so printing starts again from the top on the standard one.
                streamToPrint.BaseStream.Position = 0
                ' The reader buffers ahead of BaseStream, so resetting Position alone would leave
                ' stale buffered characters. Discarding them makes the next ReadLine start at the
                ' first line.
                streamToPrint.DiscardBufferedData()
                pd.PrintController = New StandardPrintController()
                pd.Print()
            Finally
                streamToPrint.Close()
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub


#Region "Print code"

    ''' <summary>
    ''' Prints one page per call, continuing from wherever the shared reader stopped on the previous
    ''' page. linesPerPage is fractional: a margin height of 900 with a font height of 16 gives
    ''' 56.25, so count runs from 0 through 56 and 57 lines are drawn.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As System.Object, ByVal ev As PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = ev.MarginBounds.Left
        Dim yTop As Single = ev.MarginBounds.Top
        Dim line As String = Nothing

        ' Sets the value of moreLinesToPrint to be true if there is
        ' characters to be printed, otherwise they are set to be false.
        Dim moreLinesToPrint As Boolean = True

        ' Calculates the number of lines per page based on the page height, and the margin top and bottom.
        linesPerPage = ev.MarginBounds.Height / _
            printFont.GetHeight(ev.Graphics)

        ' Prints each line on each page.
        Do While count < linesPerPage
            ' ReadLine advances the shared reader, which is how the next PrintPage call picks up
            ' at the following line.
            line = streamToPrint.ReadLine()
            If line Is Nothing Then

                ' Specifies there is no more character to be printed when
                ' there is no more characters in the document.
                moreLinesToPrint = False
                Exit Do
            End If

            ' Calculates the starting position on the Y axis to print.
            ' In this case, the y-axis of the drawing rectangle plus the current line number 
            ' times the font size to make the text spread down the page.
            yPos = yTop + (count * printFont.GetHeight(ev.Graphics))

            ev.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault

            ' Print the current line on the page (that is, ev).
            ev.Graphics.DrawString(line, printFont, _
                System.Drawing.Brushes.Black, leftMargin, _
                yPos, New StringFormat(StringFormatFlags.NoClip))

            ' Increase count so that the next line is moved by the font height.
            count += 1
        Loop

        ' If there are lines left, the PrintPage event is raised again.
        If streamToPrint.Peek() >= 0 Then
            ' Another page is requested only while the report has lines left, so a report that
            ' ends exactly at a page break prints no blank page after it.
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub
#End Region


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

#Region "Report Code"
    ''' <summary>
    ''' Builds a fresh Machine and writes one labelled line per property through write_status,
    ''' padding with tabs to align the values and stepping the progress bar between groups. Under
    ''' Resume Next, a statement that raises an error is skipped, so a property that fails to read
    ''' drops that line and the report carries on.
    ''' </summary>
    Private Sub CreateReport()
        ' Getting OS information
        Dim vMachine As New Machine, sD As String
        Dim iCount As Integer
        Dim sProcessors() As String

        On Error Resume Next
        ShowProgress()
        Call write_status(" Host Name:" & vbTab & vbTab & vbTab & vMachine.Name)
        Call write_status(" OS Name:" & vbTab & vbTab & vbTab & vMachine.OS)
        ShowProgress()
        Call write_status(" OS Version:" & vbTab & vbTab & vbTab & vMachine.OS_Version & "." & vMachine.OSBuildNumber & " Build " & vMachine.OSBuildNumber)
        Call write_status(" OS Manufacturer:" & vbTab & vbTab & "Microsoft Corporation")
        ShowProgress()
        ' Case-insensitive comparison, so a domain of "workgroup" in any letter case is reported
        ' as standalone.
        If StrComp(vMachine.Domain, "WORKGROUP", vbTextCompare) = 0 Then
            Call write_status(" OS Configuration:" & vbTab & vbTab & "Standalone Workstation")
        Else
            Call write_status(" OS Configuration:" & vbTab & vbTab & "Member Workstation")
        End If
        ShowProgress()
        Call write_status(" OS Build Type:" & vbTab & vbTab & vbTab & vMachine.OSBuildType)
        Call write_status(" Registered Owner:" & vbTab & vbTab & vMachine.RegisteredOwner)
        Call write_status(" Registered Organization:" & vbTab & vMachine.RegisteredOrganisation)
        Call write_status(" Product ID:" & vbTab & vbTab & vbTab & vMachine.ProductId)
        ShowProgress()
        Call write_status(" Original Install Date:" & vbTab & vbTab & vMachine.OSInstallDate)
        Call write_status(" System Up Time:" & vbTab & vbTab & vMachine.SystemUpTime)
        ShowProgress()
        Call write_status(" System Manufacturer:" & vbTab & vbTab & vMachine.Manufacturer)
        Call write_status(" System Model:" & vbTab & vbTab & vbTab & vMachine.Model)
        ShowProgress()
        Call write_status(" System type:" & vbTab & vbTab & vbTab & vMachine.SystemType & "-based PC")
        sProcessors = vMachine.Processors
        ' The count is UBound + 1, so an empty array with UBound -1 reports 0 processors.
        Call write_status(" Processor(s):" & vbTab & vbTab & vbTab & UBound(sProcessors) + 1 & " Processor(s) installed")

        ' Option Strict Off converts Length to Boolean, so any non-zero count enters the block.
        If sProcessors.Length Then
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of processor.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If

        ' The processor array variable is reused for each list. Here the BIOS strings are joined
        ' with spaces and trimmed, so {"A","B"} gives " A B" and then "A B".
        sProcessors = vMachine.SystemBIOS
        For iCount = 0 To UBound(sProcessors)
            sD = sD & " " & sProcessors(iCount)
        Next
        sD = Trim(sD)
        Call write_status(" BIOS Version:" & vbTab & vbTab & vbTab & sD)
        ShowProgress()
        Call write_status(" Windows Directory:" & vbTab & vbTab & vMachine.OSDirectory)
        ShowProgress()
        ' The system directory is derived by appending \System32 to OSDirectory instead of being
        ' read separately.
        Call write_status(" System Directory:" & vbTab & vbTab & vMachine.OSDirectory & "\System32")
        Call write_status(" Boot Device:" & vbTab & vbTab & vbTab & vMachine.BootDevice)
        ShowProgress()
        Call write_status(" System Locale:" & vbTab & vbTab & vbTab & vMachine.LocaleLanguage)
        Call write_status(" Input Locale:" & vbTab & vbTab & vbTab & vMachine.LocaleLanguage)
        ShowProgress()
        Call write_status(" Time Zone:" & vbTab & vbTab & vbTab & vMachine.TimeZone)
        ' The memory values come from shared variables rather than from vMachine. GetOSInfo runs
        ' before this in GetSystemInformation.
        Call write_status(" Total Physical Memory:" & vbTab & vbTab & sTotalPhysical)
        ShowProgress()
        Call write_status(" Available Physical Memory:" & vbTab & sAvailablePhysical)
        Call write_status(" Virtual Memory: Max Size:" & vbTab & sTotalVirtual)
        ShowProgress()
        Call write_status(" Available Virtual Memory:" & vbTab & sAvailableVirtual)
        Call write_status(" Virtual Memory: In Use:" & vbTab & vbTab)
        ShowProgress()


        sProcessors = vMachine.PagingFileLocation
        ' Cleared because sD still holds the BIOS text from above.
        sD = ""
        For iCount = 0 To UBound(sProcessors)
            sD = sD & " " & sProcessors(iCount)
        Next
        ' Receives the joined location string untrimmed, leading space included. The results are
        ' read from sMinPageSize and sMaxPageSize on the next lines.
        FindMinMaxPageSize(sD)
        Call write_status(" Page File Location(s):" & vbTab & vbTab & sD)
        Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "Min size: " & sMinPageSize & " MB and Max size: " & sMaxPageSize & " MB")
        ShowProgress()
        Call write_status(" Domain:" & vbTab & vbTab & vbTab & vMachine.Domain)
        Call write_status(" Logon Server:" & vbTab & vbTab & vbTab & vMachine.LogOnServer)
        Call write_status(" Screen resolution:" & vbTab & vbTab & vMachine.ScreenResolution)
        ShowProgress()

        sProcessors = vMachine.HotFixes
        If sProcessors.Length Then
            ' Length is used here where the other sections use UBound + 1, which gives the same
            ' count for zero-based arrays.
            Call write_status(" HotFix(s):" & vbTab & vbTab & vbTab & sProcessors.Length.ToString & " HotFix(s) installed")
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of hotfix.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If


        sProcessors = vMachine.NetworkCards

        If sProcessors.Length Then
            Call write_status(" Network Card(s):" & vbTab & vbTab & UBound(sProcessors) + 1 & " Network card(s) installed")
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of network card.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If

        sProcessors = vMachine.Printers

        If sProcessors.Length Then
            Call write_status(" Printer(s):" & vbTab & vbTab & vbTab & UBound(sProcessors) + 1 & " Printer(s) installed")
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of printer.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If

        ' Get the value of the Version key.
        sIEVersion = CStr(Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer").GetValue("Version"))
        ' Len returns 0 for both Nothing and an empty string, so a missing Version value is
        ' reported with this message.
        If Len(sIEVersion) = 0 Then sIEVersion = "Internet Explorer not installed."
        Call write_status(" IE version:" & vbTab & vbTab & vbTab & sIEVersion)
        Call write_status(" Sound card installed?:" & vbTab & vbTab & vMachine.HasSoundCard)

        sProcessors = vMachine.HDDs

        If sProcessors.Length Then
            Call write_status(" Hard Disk Drive(s) info:" & vbTab & UBound(sProcessors) + 1 & " Hard Disk drives(s) installed")
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of drive.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If

        sProcessors = vMachine.CDROMs

        If sProcessors.Length Then
            Call write_status(" CDROM(s) info:" & vbTab & vbTab & vbTab & UBound(sProcessors) + 1 & " CD-ROM(s) installed")
            For iCount = 0 To UBound(sProcessors)
                ' Display formatted count followed by name of drive.
                If iCount < 10 And iCount <> 9 Then
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[0" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                Else
                    Call write_status(" " & vbTab & vbTab & vbTab & vbTab & "[" & CStr(iCount + 1) & "]: " & sProcessors(iCount))
                End If
                ShowProgress()
            Next
        End If

        ' Get information about all attached volumes.
        SetStatusBarText("Getting volume information...")
        ' The status bar names the step while the volume details are gathered, then returns to
        ' "Ready" afterwards.
        Call HardDisk.GenerateDriveInformation()
        SetStatusBarText("Ready")

        ShowProgress()

        vMachine = Nothing
        On Error GoTo 0
    End Sub
#End Region
#Region "Tab control code"
    ''' <summary>
    ''' Each Fill method removes its tree's old root and adds a new one, so toggling views
    ''' repeatedly does not stack duplicate nodes.
    ''' </summary>
    Private Sub PopulateTabs()
        Call FillSystemTab()

        Call FillDisplayTab()
        Call FillPrintersTab()
        Call FillMemoryTab()
        Call FillHotFixTab()
        Call FillNetworkCardsTab()
        Call FillDrivesTab()
        Call FillStartupTab()
    End Sub

    Private Sub FillSystemTab()
        Dim T As System.Windows.Forms.TreeNode, iCount As Integer, s As String
        Dim sProcessors() As String
        Dim iTotalProcessors As Integer

        On Error Resume Next
        ' On the first fill there is no node 0. The resulting error is swallowed by Resume Next,
        ' and the new root is then added at index 0.
        tvSystem.Nodes(0).Remove()
        tvSystem.Nodes.Add("System Information")

        T = New System.Windows.Forms.TreeNode("Host Name:    " & mData.Name)
        ' ImageIndex and SelectedImageIndex are set to the same value so a node's icon does not
        ' change when it is selected.
        T.ImageIndex = 1
        T.SelectedImageIndex = 1
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("OS Name:    " & mData.OS)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("OS Version:    " & mData.OS_Version & "." & mData.OSBuildNumber & " Build " & mData.OSBuildNumber)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("OS Manufacturer:    Microsoft Corporation")
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        If StrComp(mData.Domain, "WORKGROUP", vbTextCompare) = 0 Then
            T = New System.Windows.Forms.TreeNode("OS Configuration:    Standalone Workstation")
            T.ImageIndex = 3
            T.SelectedImageIndex = 3
            tvSystem.Nodes(0).Nodes.Add(T)
        Else
            T = New System.Windows.Forms.TreeNode("OS Configuration:    Member Workstation")
            T.ImageIndex = 7
            T.SelectedImageIndex = 7
            tvSystem.Nodes(0).Nodes.Add(T)
        End If
        T = New System.Windows.Forms.TreeNode("OS Build Type:    " & mData.OSBuildType)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Registered Owner:    " & mData.RegisteredOwner)
        T.ImageIndex = 4
        T.SelectedImageIndex = 4
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Registered Organization:    " & mData.RegisteredOrganisation)
        T.ImageIndex = 14
        T.SelectedImageIndex = 14
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Product ID:" & mData.ProductId)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Original Install Date:    " & mData.OSInstallDate)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("System Up Time:    " & mData.SystemUpTime)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("System Manufacturer:    " & mData.Manufacturer)
        T.ImageIndex = 3
        T.SelectedImageIndex = 3
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("System Model:    " & mData.Model)
        T.ImageIndex = 3
        T.SelectedImageIndex = 3
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("System type:    " & mData.SystemType & "-based PC")
        T.ImageIndex = 3
        T.SelectedImageIndex = 3
        tvSystem.Nodes(0).Nodes.Add(T)

        sProcessors = mData.Processors
        ' The count node T becomes the parent of the processor names, so processors nest under it
        ' instead of under the root.
        iTotalProcessors = sProcessors.Length
        T = New System.Windows.Forms.TreeNode(iTotalProcessors.ToString & " Processors installed")
        T.ImageIndex = 1
        T.SelectedImageIndex = 1
        tvSystem.Nodes(0).Nodes.Add(T)

        If sProcessors.Length Then
            For iCount = 0 To UBound(sProcessors)
                Dim objNodMD As System.Windows.Forms.TreeNode
                objNodMD = New System.Windows.Forms.TreeNode(sProcessors(iCount).ToString)
                objNodMD.ImageIndex = 10
                objNodMD.SelectedImageIndex = 10
                T.Nodes.Add(objNodMD)
            Next
        End If

        sProcessors = mData.SystemBIOS
        For iCount = 0 To UBound(sProcessors)
            ' s starts as Nothing, which concatenation treats as empty. The leading space is kept
            ' here, unlike CreateReport, which trims it.
            s = s & " " & sProcessors(iCount)
        Next
        T = New System.Windows.Forms.TreeNode("BIOS Version:    " & s)
        T.ImageIndex = 1
        T.SelectedImageIndex = 1
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("System Locale:    " & mData.LocaleLanguage)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Input Locale:    " & mData.LocaleLanguage)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        T = New System.Windows.Forms.TreeNode("Time Zone:    " & mData.TimeZone)
        T.ImageIndex = 2
        T.SelectedImageIndex = 2
        tvSystem.Nodes(0).Nodes.Add(T)

        tvSystem.ExpandAll()
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Each monitor entry is split at its first "+" into model and manufacturer. For example,
    ''' "ABC+XYZ" has "+" at position 4, giving Mid(s, 1, 3) = "ABC" and Mid(s, 5) = "XYZ". Empty
    ''' entries are skipped. Each monitor becomes a node whose three children are added through
    ''' LastNode.
    ''' </summary>
    Private Sub FillDisplayTab()
        Dim iCount As Integer, sModel As String
        Dim sMonitor As String
        Dim sMonitors() As String, T As System.Windows.Forms.TreeNode

        On Error Resume Next

        tvDisplay.Nodes(0).Remove()
        tvDisplay.Nodes.Add("Device information")
        tvDisplay.Nodes(0).Text = mData.TotalMonitors.ToString & " Monitor(s) installed"
        sMonitors = mData.Monitors
        For iCount = 0 To mData.TotalMonitors
            sMonitor = sMonitors(iCount)
            If sMonitor <> "" Then
                sModel = Mid(sMonitor, 1, InStr(sMonitor, "+") - 1)
                ' This numbering uses iCount directly, so the first monitor is shown as "[00]".
                If iCount < 10 Then
                    T = New System.Windows.Forms.TreeNode("[0" & iCount.ToString & "]: Monitor")
                Else
                    T = New System.Windows.Forms.TreeNode("[" & iCount.ToString & "]: Monitor")
                End If
                T.ImageIndex = 6
                T.SelectedImageIndex = 6
                tvDisplay.Nodes(0).Nodes.Add(T)

                T = New System.Windows.Forms.TreeNode("Model:    " & sModel)
                T.ImageIndex = 6
                T.SelectedImageIndex = 6
                tvDisplay.Nodes(0).LastNode.Nodes.Add(T)


                T = New System.Windows.Forms.TreeNode("Manufacturer:    " & Mid(sMonitor, InStr(sMonitor, "+") + 1))
                T.ImageIndex = 6
                T.SelectedImageIndex = 6
                tvDisplay.Nodes(0).LastNode.Nodes.Add(T)

                T = New System.Windows.Forms.TreeNode("Screen resolution:    " & mData.ScreenResolution)
                T.ImageIndex = 6
                T.SelectedImageIndex = 6
                tvDisplay.Nodes(0).LastNode.Nodes.Add(T)
            End If
        Next
        tvDisplay.ExpandAll()
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Adds each printer name as a child of a fixed root. An empty array has UBound -1, so the loop
    ''' does not run.
    ''' </summary>
    Private Sub FillPrintersTab()
        Dim iCount As Integer
        Dim sPrinters() As String

        On Error Resume Next
        tvPrinters.Nodes(0).Remove()
        tvPrinters.Nodes.Add("Printer(s) installed")

        sPrinters = mData.Printers
        For iCount = 0 To UBound(sPrinters)
            Dim objNodMD As System.Windows.Forms.TreeNode
            objNodMD = New System.Windows.Forms.TreeNode(sPrinters(iCount).ToString)
            objNodMD.ImageIndex = 11
            objNodMD.SelectedImageIndex = 11
            tvPrinters.Nodes(0).Nodes.Add(objNodMD)
        Next
        tvPrinters.ExpandAll()
        On Error GoTo 0

    End Sub
    Private Sub FillHotFixTab()
        Dim iCount As Integer, T As System.Windows.Forms.TreeNode
        Dim sHotFixes() As String

        On Error Resume Next
        tvHotFixes.Nodes(0).Remove()
        tvHotFixes.Nodes.Add("HotFix(s) installed")

        sHotFixes = mData.HotFixes
        ' The root's text is replaced with the count only when hotfixes exist; otherwise it keeps
        ' the generic caption.
        If sHotFixes.Length Then
            tvHotFixes.Nodes(0).Text = sHotFixes.Length.ToString & " HotFix(s) installed"
            For iCount = 0 To sHotFixes.Length - 1
                ' Display formatted count followed by name of hotfix.
                If iCount < 10 And iCount <> 9 Then
                    T = New System.Windows.Forms.TreeNode(" [0" & CStr(iCount + 1) & "]: " & sHotFixes(iCount).ToString)
                Else
                    T = New System.Windows.Forms.TreeNode(" [" & CStr(iCount + 1) & "]: " & sHotFixes(iCount).ToString)
                End If
                T.ImageIndex = 12
                T.SelectedImageIndex = 12
                ' Add hotfix to node list.
                tvHotFixes.Nodes(0).Nodes.Add(T)
            Next
        End If

        tvHotFixes.ExpandAll()
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Shows the same shared memory strings that the list report uses, and clears the in-use field.
    ''' </summary>
    Private Sub FillMemoryTab()
        On Error Resume Next
        txtTotalPhysical.Text = sTotalPhysical
        txtAvailablePhysical.Text = sAvailablePhysical
        txtMaxVirtual.Text = sTotalVirtual
        txtAvailableVirtual.Text = sAvailableVirtual
        txtMemInUse.Text = ""
        On Error GoTo 0
    End Sub
    Private Sub FillNetworkCardsTab()
        Dim sNetwork() As String
        Dim iCount As Integer, T As System.Windows.Forms.TreeNode

        On Error Resume Next
        tvNetworkCards.Nodes(0).Remove()
        tvNetworkCards.Nodes.Add("Network Card(s) installed")

        sNetwork = mData.NetworkCards
        ' The root text always shows the count, so an empty array displays "0 Network card(s)
        ' installed".
        tvNetworkCards.Nodes(0).Text = sNetwork.Length.ToString & " Network card(s) installed"
        For iCount = 0 To sNetwork.Length - 1
            T = New System.Windows.Forms.TreeNode(sNetwork(iCount).ToString)
            T.ImageIndex = 13
            T.SelectedImageIndex = 13
            tvNetworkCards.Nodes(0).Nodes.Add(T)
        Next
        tvNetworkCards.ExpandAll()
        On Error GoTo 0

    End Sub
    Private Sub FillStartupTab()
        Dim iCount As Integer, sStartup() As String, T As System.Windows.Forms.TreeNode

        On Error Resume Next
        tvStartup.Nodes(0).Remove()

        ' The list is read before the root is added so that the root's caption can carry the
        ' count.
        sStartup = mData.StartupPrograms

        tvStartup.Nodes.Add(sStartup.Length.ToString & " Scheduled Programs")

        For iCount = 0 To sStartup.Length - 1
            T = New System.Windows.Forms.TreeNode(sStartup(iCount).ToString)
            tvStartup.Nodes(0).Nodes.Add(T)
        Next
        tvStartup.ExpandAll()
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Enumerates drives through the late-bound FileSystemObject, which Option Strict Off allows.
    ''' iCount is 1-based, so Nodes(iCount - 1) is the drive node that was just added. If the object
    ''' cannot be created, the method returns and leaves only the plain root.
    ''' </summary>
    Private Sub FillDrivesTab()
        Dim objItem As Object
        Dim objDrives As Object
        Dim c As Object
        Dim iCount As Integer, T As System.Windows.Forms.TreeNode
        Dim s As String, sSerial As String, sSize As String

        On Error Resume Next
        tvDrives.Nodes(0).Remove()
        tvDrives.Nodes.Add("Disk Drive(s) installed")
        Err.Clear()
        objItem = CreateObject("Scripting.FileSystemObject")
        If Err.Number Then Exit Sub
        objDrives = objItem.Drives
        iCount = 1
        tvDrives.Nodes(0).Text = objDrives.count & " Drive(s) installed"
        ' Iterate around all drives on the computer
        For Each c In objDrives
            T = New System.Windows.Forms.TreeNode(c.DriveLetter & ":\")
            T.ImageIndex = 8
            T.SelectedImageIndex = 8
            ' Add drive letter to the parent node
            tvDrives.Nodes(0).Nodes.Add(T)

            s = "Drive Type:     " & HardDisk.ShowDriveType(c)
            T = New System.Windows.Forms.TreeNode(s)
            T.ImageIndex = 8
            T.SelectedImageIndex = 8
            tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

            T = New System.Windows.Forms.TreeNode("Ready?:     " & c.IsReady)
            T.ImageIndex = 8
            T.SelectedImageIndex = 8
            tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

            ' The remaining details are only available when the drive is ready
            If c.IsReady Then
                ' A network drive shows its share name in place of a volume label.
                If c.DriveType = HardDisk.DriveTypeNetwork Then
                    T = New System.Windows.Forms.TreeNode("Name:     " & c.ShareName)
                Else
                    T = New System.Windows.Forms.TreeNode("Name:     " & c.VolumeName)
                End If
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

                T = New System.Windows.Forms.TreeNode("File System:     " & c.FileSystem)
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

                ' TotalSize, and likewise FreeSpace and AvailableSpace below, are converted to
                ' Double before HardDisk.BytesToMegabytes turns them into megabyte text.
                sSize = HardDisk.BytesToMegabytes(CDbl(c.TotalSize)) & " MB"
                T = New System.Windows.Forms.TreeNode("Total Space:     " & sSize)
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

                sSize = HardDisk.BytesToMegabytes(CDbl(c.FreeSpace)) & " MB"
                T = New System.Windows.Forms.TreeNode("Free Space:     " & sSize)
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

                sSize = HardDisk.BytesToMegabytes(CDbl(c.AvailableSpace)) & " MB"
                T = New System.Windows.Forms.TreeNode("Available Space:     " & sSize)
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)

                ' Hex drops leading zeros, so they are restored before the dash splits the digits
                ' into two groups of four: &H1A2B3C4 gives "1A2B3C4", then "01A2B3C4", then
                ' "01A2-B3C4".
                sSerial = Hex(c.SerialNumber)
                If Len(sSerial) < 8 Then
                    sSerial = StrDup(8 - Len(sSerial), "0") & sSerial
                End If
                sSerial = Mid(sSerial, 1, 4) & "-" & Mid(sSerial, 5)
                T = New System.Windows.Forms.TreeNode("Serial Number:     " & sSerial)
                T.ImageIndex = 8
                T.SelectedImageIndex = 8
                tvDrives.Nodes(0).Nodes(iCount - 1).Nodes.Add(T)
            End If
            ' Advanced for every drive, ready or not, so that the index stays matched to the child
            ' just added.
            iCount = iCount + 1
        Next
        tvDrives.ExpandAll()
        objItem = Nothing
        On Error GoTo 0
    End Sub
    Private Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        Dim F As New About
        F.ShowDialog()
    End Sub

    ''' <summary>
    ''' Marks the clicked link as visited and starts the LinkData string that Load attached when it
    ''' added the link.
    ''' </summary>
    Private Sub lnklblEvtaro_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblEvtaro.LinkClicked
        ' Determine which link was clicked within the LinkLabel.
        lnklblEvtaro.Links(lnklblEvtaro.Links.IndexOf(e.Link)).Visited = True
        ' Use the program specified in the LinkData property of the Link object.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString())
    End Sub
#End Region
End Class
