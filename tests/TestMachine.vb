Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The tests' own machine: registry values of their own, in a registry folder of their own under
''' the test output, a working folder for the status file, and the file that the user32 stand-in
''' writes ExitWindowsEx requests to. The tests need stubs/lib on LD_LIBRARY_PATH (see README).
''' </summary>
Public Module TestMachine
    ''' <summary>
    ''' Everything the tests write lives under machine beside the test binaries, so deleting that
    ''' folder resets the whole machine.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "machine")
    Public ReadOnly ExitLog As String = Path.Combine(Folder, "exitwindows.log")
    ''' <summary>
    ''' Set by the first Prepare, so the registry is written once per run and any test that changes
    ''' it must restore it.
    ''' </summary>
    Private bReady As Boolean

    Public Sub Prepare()
        If bReady Then Exit Sub
        bReady = True
        ' Deleted first, so that keys and files from an earlier run do not remain.
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Path.Combine(Folder, "work"))
        ' The status file is read from work, the current folder, as TESTPCData.txt.
        Environment.CurrentDirectory = Path.Combine(Folder, "work")
        Environment.SetEnvironmentVariable("EXITWINDOWSEX_LOG", ExitLog)
        ' Mono's file-based registry is pointed at machine/registry, set before any key below is
        ' opened.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Folder, "registry"))
        ' Mono keeps CurrentUser under the home folder, which it reads once at start.
        GetType(Object).Assembly.GetType("Microsoft.Win32.KeyHandler").GetField("user_store", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, Path.Combine(Folder, "user"))

        Const NT = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Const WIN = "SOFTWARE\Microsoft\Windows\CurrentVersion"
        Const UPD = "SOFTWARE\Microsoft\Updates\"
        Const CCS = "SYSTEM\CurrentControlSet\"
        Dim lm As RegistryKey = Registry.LocalMachine
        ' TESTPC is the host name the form tests expect in the report and in the status file's
        ' name.
        Keys(lm, CCS & "Control\ComputerName\ComputerName", "ComputerName", "TESTPC")
        Keys(lm, NT, "CurrentType", "Multiprocessor Free", "CurrentBuildNumber", "2600", "InstallDate", 1000028800, _
             "PathName", "D:\WINNT", "RegisteredOwner", "Test Owner", "RegisteredOrganization", "Test Org")
        Keys(lm, NT & "\NetworkCards\1", "Description", "Test NIC")
        Keys(lm, NT & "\HotFix\KB100001", "Fix Description", "Hotfix one")
        Keys(lm, NT & "\HotFix\KB100002", "Fix Description", "Hotfix two")
        ' Enough more hotfixes to make the report longer than a printed page.
        For i As Integer = 1 To 24
            ' Adds KB200001 to KB200024; with the two above and six under Updates, this makes the
            ' 32 hotfixes the tests count.
            Keys(lm, NT & "\HotFix\KB2000" & i.ToString("00"), "Fix Description", "Hotfix " & i)
        Next
        Keys(lm, NT & "\Winlogon", "DefaultDomainName", "TESTDOMAIN")
        Keys(lm, WIN, "ProductId", "11111-222-3333333-44444")
        Keys(lm, WIN & "\WindowsUpdate\OemInfo", "WbemOem", "Test Maker", "WbemProduct", "Test Model")
        Keys(lm, WIN & "\Telephony", "DomainName", "")
        ' The key name equals the StandardName written below, which is how the display name
        ' "(GMT+09:00) Osaka, Sapporo, Tokyo" is found.
        Keys(lm, WIN & "\Time Zones\Tokyo Standard Time", "Display", "(GMT+09:00) Osaka, Sapporo, Tokyo")
        Keys(lm, WIN & "\Run", "Tray", "C:\tray.exe", "Agent", "C:\agent.exe /quiet")
        Keys(lm, UPD & ".NETFramework\1.1\S100003", "Description", "Framework fix three")
        Keys(lm, UPD & ".NETFramework\2.0\S100004", "Description", "Framework fix four")
        Keys(lm, UPD & "DataAccess\Q100005", "Description", "Data fix five")
        Keys(lm, UPD & "Windows Media Player\WM100006", "Description", "Player fix six")
        Keys(lm, UPD & "Windows XP\SP2\KB100007", "Description", "XP fix seven")
        Keys(lm, UPD & "Windows XP\SP3\KB100008", "Description", "XP fix eight")
        Keys(lm, "SOFTWARE\Microsoft\Internet Explorer", "Version", "6.0.2900.5512")
        ' A String array is stored as a multi-string value, as PagingFiles is too.
        Keys(lm, "HARDWARE\DESCRIPTION\System", "SystemBiosVersion", New String() {"TEST - 1", "Test BIOS 2.0"})
        ' ~MHz is an Integer and is stored as a DWORD; the two CPU keys give the two entries in
        ' Processors.
        Keys(lm, "HARDWARE\DESCRIPTION\System\CentralProcessor\0", "Identifier", "x86 Family 6", "VendorIdentifier", "GenuineIntel", "~MHz", 2400)
        Keys(lm, "HARDWARE\DESCRIPTION\System\CentralProcessor\1", "Identifier", "x86 Family 6", "VendorIdentifier", "GenuineIntel", "~MHz", 2400)
        Keys(lm, CCS & "Control\TimeZoneInformation", "StandardName", "Tokyo Standard Time")
        Keys(lm, CCS & "Control\Session Manager\Memory Management", "PagingFiles", New String() {"D:\pagefile.sys 1024 2048"})
        Keys(lm, CCS & "Control\Session Manager\Environment", "PROCESSOR_ARCHITECTURE", "x86")
        Keys(lm, CCS & "Control\Print\Printers\Test Printer", "Port", "LPT1:")
        Keys(lm, "SYSTEM\Setup", "SystemPartition", "\Device\HarddiskVolume2")
        ' Default_Monitor is a second DISPLAY entry that the tab view is expected to leave out,
        ' leaving one monitor listed.
        Keys(lm, CCS & "Enum\DISPLAY\Default_Monitor\1", "DeviceDesc", "Default Monitor", "Mfg", "(Standard monitor types)")
        Keys(lm, CCS & "Enum\DISPLAY\TST0001\1", "DeviceDesc", "Test Monitor", "Mfg", "Test Displays")
        ' Class DiskDrive marks disks and cdrom marks CDs; HDC belongs to neither list, and the
        ' SCSI disk is listed after the IDE one.
        Keys(lm, CCS & "Enum\IDE\DiskTEST1\1", "Class", "DiskDrive", "FriendlyName", "Test Disk")
        Keys(lm, CCS & "Enum\IDE\CdRomTEST\1", "Class", "cdrom", "FriendlyName", "Test CD")
        Keys(lm, CCS & "Enum\IDE\OtherTEST\1", "Class", "HDC", "FriendlyName", "Test Controller")
        Keys(lm, CCS & "Enum\SCSI\DiskTEST2\1", "Class", "DiskDrive", "FriendlyName", "Test SCSI Disk")
        ' The CurrentUser Locale below ends in 0411, this value's name, which gives the report's
        ' "ja;Japanese" System Locale.
        Keys(Registry.ClassesRoot, "MIME\Database\Rfc1766", "0411", "ja;Japanese")
        Keys(Registry.CurrentUser, "Control Panel\International", "Locale", "00000411")
        Keys(Registry.CurrentUser, "Volatile Environment", "LOGONSERVER", "\\TESTDC")
    End Sub

    ''' <summary>
    ''' nameValues must hold name and value pairs, so its length is even; CreateSubKey opens an
    ''' existing key, so repeated calls add values to it.
    ''' </summary>
    Private Sub Keys(ByVal root As RegistryKey, ByVal sKey As String, ByVal ParamArray nameValues() As Object)
        Dim k As RegistryKey = root.CreateSubKey(sKey)
        For i As Integer = 0 To UBound(nameValues) Step 2
            k.SetValue(nameValues(i), nameValues(i + 1))
        Next
    End Sub

    ''' <summary>Shows a new main form, as frmMain.DefInstance, on the tests' machine.</summary>
    Public Function ShowMainForm() As frmMain
        Prepare()
        ' Clearing DefInstance makes the next read create a new form, so each test starts from a
        ' fresh frmMain.
        frmMain.DefInstance = Nothing
        Dim f As frmMain = frmMain.DefInstance
        f.Show()
        ' DoEvents processes the messages queued by showing the form, so the test reads a painted,
        ' idle form.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Clicks the toolbar button with the given Tag, as the toolbar does.</summary>
    Public Sub ClickToolbar(ByVal f As frmMain, ByVal tag As Integer)
        For Each b As ToolBarButton In f.tbButtons.Buttons
            If b.Tag IsNot Nothing AndAlso CInt(b.Tag) = tag Then
                ' OnButtonClick is protected, so it is invoked by reflection to raise ButtonClick
                ' as a real click would; buttons without a Tag are skipped.
                GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.Instance Or BindingFlags.NonPublic) _
                    .Invoke(f.tbButtons, New Object() {New ToolBarButtonClickEventArgs(b)})
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicks the toolbar button with the given Tag and answers the confirm dialog that it shows
    ''' modally with Yes or No; returns the dialog's title.
    ''' </summary>
    Public Function ClickToolbarAndAnswer(ByVal f As frmMain, ByVal tag As Integer, ByVal yes As Boolean) As String
        Dim title As String = Nothing
        ' The confirm dialog is modal, so ClickToolbar returns only after it closes; this timer
        ' ticks inside the dialog's loop and answers it.
        Using answer As New Timer With {.Interval = 50}
            AddHandler answer.Tick, Sub()
                                        Dim confirm As frmConfirm = Application.OpenForms.OfType(Of frmConfirm)().FirstOrDefault()
                                        If confirm IsNot Nothing AndAlso confirm.Visible Then
                                            ' Stopped first, so that the dialog is answered only
                                            ' once.
                                            answer.Stop()
                                            title = confirm.Text
                                            If yes Then confirm.btnYes.PerformClick() Else confirm.btnNo.PerformClick()
                                        End If
                                    End Sub
            answer.Start()
            ClickToolbar(f, tag)
        End Using
        ' Returns Nothing if no confirm dialog ever appeared.
        Return title
    End Function

    ''' <summary>Runs the message loop for a while, so that timers tick.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            ' Sleep keeps the loop from spinning, while timers fire during DoEvents.
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Joins the items one per line, so a test can search the whole report as a single string.
    ''' </summary>
    Public Function Lines(ByVal lb As ListBox) As String
        Dim s As New Text.StringBuilder
        For Each o As Object In lb.Items
            s.AppendLine(CStr(o))
        Next
        Return s.ToString
    End Function
End Module
