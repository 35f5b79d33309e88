Imports System.Reflection

''' <summary>
''' Drives frmMain through ShowMainForm and the toolbar helpers, checking the report list, the
''' status file, the tab view, exits scheduled through the tray icon, and keys and menus; each test
''' disposes its form so that the next one gets a new DefInstance.
''' </summary>
Public Class MainFormTests
    Private Const T3 As String = vbTab & vbTab & vbTab

    <Fact>
    Public Sub StartWritesTheReportToTheListAndTheStatusFile()
        Dim f As frmMain = ShowMainForm()
        Try
            Dim report As String = Lines(f.lbSysInfo)
            ' The status file is expected to be named after the computer name, TESTPC, and to be
            ' written into the work folder that Prepare made current.
            Dim file As String = IO.File.ReadAllText("TESTPCData.txt")
            For Each line As String In New String() {" Host Name:" & T3 & "TESTPC", " OS Name:" & T3 & "Microsoft Windows XP", _
                    " Registered Owner:" & vbTab & vbTab & "Test Owner", " OS Configuration:" & vbTab & vbTab & "Member Workstation", _
                    " Domain:" & T3 & "TESTDOMAIN", " System Locale:" & T3 & "ja;Japanese", " Logon Server:" & T3 & "\\TESTDC", _
                    " Page File Location(s):" & vbTab & vbTab & "D:\pagefile.sys ", T3 & vbTab & "Min size: 1024 MB and Max size: 2048 MB"}
                ' report is one joined string, so each Contains is a substring test that spans
                ' tabs exactly as written.
                Assert.Contains(line, report)
                Assert.Contains(line, file)
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TheModeButtonFillsTheTabsAndBringsTheReportBack()
        Dim f As frmMain = ShowMainForm()
        Try
            ' The button with Tag 3 switches between the report list and the tab view.
            ClickToolbar(f, 3)
            Assert.True(f.TabControl2.Visible)
            Assert.False(f.lbSysInfo.Visible)
            Assert.Equal("Host Name:    TESTPC", f.tvSystem.Nodes(0).Nodes(0).Text)
            ' Only the one real monitor is listed, with its details under its own node.
            Dim monitors As TreeNodeCollection = f.tvDisplay.Nodes(0).Nodes
            Assert.Equal(1, monitors.Count)
            Assert.Equal("Model:    Test Monitor", monitors(0).Nodes(0).Text)
            Assert.Equal("Manufacturer:    Test Displays", monitors(0).Nodes(1).Text)
            ' 32 matches the hotfixes counted in MachineRulesTests, and the 2 scheduled programs
            ' are the Tray and Agent values of the Run key.
            Assert.Equal("32 HotFix(s) installed", f.tvHotFixes.Nodes(0).Text)
            Assert.Equal("2 Scheduled Programs", f.tvStartup.Nodes(0).Text)
            Assert.Equal("1 Network card(s) installed", f.tvNetworkCards.Nodes(0).Text)
            ' The text is lowercased, so only the printer name's letters are compared and not
            ' their case.
            Assert.Equal("test printer", f.tvPrinters.Nodes(0).Nodes(0).Text.ToLower)
            Assert.EndsWith(" MB", f.txtTotalPhysical.Text)

            ' Switching back appends a new report after the old items, starting with a line of 130
            ' asterisks at index before, so Host Name sits at before + 1.
            Dim before As Integer = f.lbSysInfo.Items.Count
            ClickToolbar(f, 3)
            Assert.True(f.lbSysInfo.Visible)
            Assert.False(f.TabControl2.Visible)
            Assert.Equal(" Host Name:" & T3 & "TESTPC", f.lbSysInfo.Items(before + 1))

            ' On a machine without a Run key the tabs still fill to the end.
            Const RUN As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(RUN)
            Try
                ClickToolbar(f, 3)
                Assert.True(f.TabControl2.Visible)
                Assert.False(f.ProgressBar1.Visible)
            Finally
                ' The Run key is written back with the values Prepare gave it, since Prepare
                ' writes the registry only once per run and later tests count these two programs.
                With Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RUN)
                    .SetValue("Tray", "C:\tray.exe")
                    .SetValue("Agent", "C:\agent.exe /quiet")
                End With
            End Try
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RestartIsScheduledAndRequestedOnceItsTimeHasPassed()
        Dim f As frmMain = ShowMainForm()
        Try
            ' The log is removed first, so its absence later shows that no exit was requested
            ' while the scheduled time still lay ahead.
            If IO.File.Exists(ExitLog) Then IO.File.Delete(ExitLog)
            ' Answering Yes schedules the restart and hides the form to the tray, as the
            ' assertions below check.
            Assert.Equal("Confirm Restart", ClickToolbarAndAnswer(f, 2, True))

            Assert.Matches("^ The computer TESTPC will restart at \S.* on \S+$", f.sbStatusBar.Text)
            Assert.True(f.ActionTimer.Enabled)
            Assert.True(f.notifyicon.Visible)
            Assert.Equal(" The computer TESTPC will restart at " & CStr(vScheduledTime), f.notifyicon.Text)
            Assert.False(f.Visible)

            ' vScheduledTime is shared, so the test moves it: an hour ahead, the ticks must
            ' request nothing; a second in the past, they must request the restart.
            vScheduledTime = Now.AddHours(1)
            Pump(1500)
            Assert.False(IO.File.Exists(ExitLog))
            vScheduledTime = Now.AddSeconds(-1)
            Pump(1500)
            ' Flag 2 is a restart; the user32 library on LD_LIBRARY_PATH writes each request to
            ' the file named by EXITWINDOWSEX_LOG.
            Assert.Equal("ExitWindowsEx(2, 0): restart", IO.File.ReadAllLines(ExitLog)(0))

            ' Tray menu item 0 cancels the schedule: both timers stop and the form shows again.
            f.notifyicon.ContextMenu.MenuItems(0).PerformClick()
            Assert.False(f.ActionTimer.Enabled)
            Assert.False(f.Timer1.Enabled)
            Assert.True(f.Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TheTrayExitRemovesTheIconAndClosesTheForm()
        Dim f As frmMain = ShowMainForm()
        Try
            Assert.Equal("Confirm Restart", ClickToolbarAndAnswer(f, 2, True))
            Dim iconDisposed As Boolean = False
            AddHandler f.notifyicon.Disposed, Sub() iconDisposed = True
            ' Tray menu item 3 exits, disposing both the form and its icon so that no icon is left
            ' in the tray; the Dispose in Finally then has nothing left to do.
            f.notifyicon.ContextMenu.MenuItems(3).PerformClick()
            Assert.True(f.IsDisposed)
            Assert.True(iconDisposed)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EachActionCodeRequestsItsOwnExitAndNoSchedulesNothing()
        ' Prepare is called directly because TakeAction runs here without a form.
        Prepare()
        If IO.File.Exists(ExitLog) Then IO.File.Delete(ExitLog)
        TakeAction(0)
        TakeAction(8)
        TakeAction(2)
        TakeAction(5)
        ' Codes map to flags as 0 to 0 (log off), 8 to 1 (shut down) and 2 to 2 (restart); code 5
        ' requests nothing, so the log holds just three lines.
        Assert.Equal(New String() {"ExitWindowsEx(0, 0): log off", "ExitWindowsEx(1, 0): shut down", "ExitWindowsEx(2, 0): restart"}, _
                     IO.File.ReadAllLines(ExitLog))

        Dim f As frmMain = ShowMainForm()
        Try
            ' Tags 0 and 1 set lAction to 0 and 8 even when the answer is No, and No leaves the
            ' timer off and the form visible.
            Assert.Equal("Confirm Logoff", ClickToolbarAndAnswer(f, 0, False))
            Assert.Equal(0, lAction)
            Assert.Equal("Confirm ShutDown", ClickToolbarAndAnswer(f, 1, False))
            Assert.Equal(8, lAction)
            Assert.False(f.ActionTimer.Enabled)
            Assert.True(f.Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TheHomePageLinkLiesAboveTheToolbar()
        Dim f As frmMain = ShowMainForm()
        Try
            ' A lower child index is nearer the top of the z-order, so the link is drawn over the
            ' toolbar wherever the two overlap.
            Assert.True(f.Controls.GetChildIndex(f.lnklblEvtaro) < f.Controls.GetChildIndex(f.tbButtons))
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub F5RefreshesTheReportAndFileExitCloses()
        Dim f As frmMain = ShowMainForm()
        Dim before As Integer = f.lbSysInfo.Items.Count
        ' OnKeyDown is protected, so it is invoked by reflection to deliver F5 without a keyboard.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(f, New Object() {New KeyEventArgs(Keys.F5)})
        Assert.Equal(" " & New String("*"c, 130), f.lbSysInfo.Items(before))
        Assert.Equal(" Host Name:" & T3 & "TESTPC", f.lbSysInfo.Items(before + 1))
        ' Because disposal is itself the check, this test has no Finally.
        f.mnuExit.PerformClick()
        Assert.True(f.IsDisposed)
    End Sub
End Class
