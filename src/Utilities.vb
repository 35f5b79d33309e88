Option Explicit On
''' <summary>
''' Gathers machine facts through Win32 calls, the .NET identity API and the registry, and offers
''' logoff, shutdown, reboot and a download trigger. Several routines return nothing and instead
''' fill shared variables such as SYSTEMDIR, OSPlatform, OSVersion, the memory strings and
''' sSystemUpTime, which callers read afterwards. GetOSInfo drives the collection: it fills the
''' system directory, calls GetCPUType and GetMemInfo, then sets the version fields. IsWinNT reads
''' OSPlatform and OSVersion, so GetOSInfo must run before ShutDownNT or RebootNT if the shutdown
''' privilege is to be enabled.
''' </summary>
Module Utilities

  ''' <summary>
  ''' A locally unique identifier held as two 32-bit halves, filled by LookupPrivilegeValue.
  ''' </summary>
  Public Structure LUID
    Dim LowPart As Integer
    Dim HighPart As Integer
  End Structure
  ''' <summary>
  ''' One privilege entry: its LUID and its attribute flags, 12 bytes in total.
  ''' </summary>
  Public Structure LUID_AND_ATTRIBUTES
    Dim pLuid As LUID
    Dim Attributes As Integer
  End Structure
  ''' <summary>
  ''' A 4-byte count followed by the entries. SizeConst ANYSIZE_ARRAY makes the marshaller send
  ''' exactly one entry, which matches the single privilege EnableShutDown sets.
  ''' </summary>
  Public Structure TOKEN_PRIVILEGES
    Dim PrivilegeCount As Integer
    <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=ANYSIZE_ARRAY)> Dim Privileges() As LUID_AND_ATTRIBUTES
  End Structure
  Private Declare Function GetCurrentProcess Lib "kernel32" () As Long
  Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Long) As Long
  Private Declare Function OpenProcessToken Lib "advapi32" (ByVal ProcessHandle As Long, ByVal DesiredAccess As Long, ByRef TokenHandle As Long) As Long
  Private Declare Function LookupPrivilegeValue Lib "advapi32" Alias "LookupPrivilegeValueA" (ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As LUID) As Long
  Private Declare Function AdjustTokenPrivileges Lib "advapi32" (ByVal TokenHandle As Long, ByVal DisableAllPrivileges As Long, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Long, ByRef PreviousState As TOKEN_PRIVILEGES, ByRef ReturnLength As Long) As Long

  Private Const TOKEN_ADJUST_PRIVILEGES = &H20
  Private Const TOKEN_QUERY = &H8
  Private Const SE_PRIVILEGE_ENABLED = &H2
  Private Const ANYSIZE_ARRAY = 1
  Private Declare Function GetTickCount Lib "kernel32" () As UInteger

  '******************************************
  ' Declarations for Get CPU Type and Speed
  '******************************************
  Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
  Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
  Public Declare Function GetLastError Lib "kernel32" () As Integer

  '*********************************************
  ' Declarations for GetUserName Function
  '*********************************************
  Declare Function GetUserNameA Lib "advapi32" (ByVal lpBuffer As String, ByVal nSize As Long) As Long


  Private Declare Function DoFileDownload Lib "shdocvw" (ByVal lpszFile As String) As Long

  ''' <summary>
  ''' Mirrors the Win32 process startup record field by field, so field order and widths must not
  ''' change.
  ''' </summary>
  Public Structure STARTUPINFO
    Dim cb As Integer
    Dim lpReserved As String
    Dim lpDesktop As String
    Dim lpTitle As String
    Dim dwX As Integer
    Dim dwY As Integer
    Dim dwXSize As Integer
    Dim dwYSize As Integer
    Dim dwXCountChars As Integer
    Dim dwYCountChars As Integer
    Dim dwFillAttribute As Integer
    Dim dwFlags As Integer
    Dim wShowWindow As Short
    Dim cbReserved2 As Short
    Dim lpReserved2 As Byte
    Dim hStdInput As Integer
    Dim hStdOutput As Integer
    Dim hStdError As Integer
  End Structure

  Declare Function ExitWindowsEx Lib "user32" (ByVal flags As Long, ByVal reason As Long) As Boolean

  Public Const EWX_LOGOFF As Integer = 0
  Public Const EWX_SHUTDOWN As Integer = 1
  Public Const EWX_REBOOT As Integer = 2
  Public Const EWX_FORCE As Integer = 4
  Public Const EWX_POWEROFF As Integer = 8
  Public Const EWX_FORCEIFHUNG As Integer = 16

  Const VER_PLATFORM_WIN32s As Short = 0
  Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
  Const VER_PLATFORM_WIN32_NT As Short = 2

  ''' <summary>
  ''' szCSDVersion is a fixed 128-character buffer, so that dwOSVersionInfoSize, taken with Len,
  ''' matches the size GetVersionExA expects.
  ''' </summary>
  Public Structure OSVersionInfo
    Dim dwOSVersionInfoSize As Integer
    Dim dwMajorVersion As Integer
    Dim dwMinorVersion As Integer
    Dim dwBuildNumber As Integer
    Dim dwPlatformId As Integer

    <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> _
    Dim szCSDVersion As String

  End Structure
  Public Declare Function GetVersionExA Lib "kernel32" (ByRef LpVersionInformation As OSVersionInfo) As Integer

  Public Structure System_Info
    Dim dwOemID As Integer
    Dim dwPageSize As Integer
    Dim lpMinimumApplicationAddress As Integer
    Dim lpMaximumApplicationAddress As Integer
    Dim dwActiveProcessorMask As Integer
    Dim dwNumberOrfProcessors As Integer
    Dim dwProcessorType As Integer
    Dim dwAllocationGranularity As Integer
    Dim dwReserved As Integer
  End Structure
  Public Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As System_Info)

  '**********************************************
  ' Declarations for Physical Memory
  '**********************************************
  Public Structure MemoryStatus
    Dim dwLength As Integer
    Dim dwMemoryLoad As Integer
    Dim dwTotalPhys As Integer
    Dim dwAvailPhys As Integer
    Dim dwTotalPageFile As Integer
    Dim dwAvailPageFile As Integer
    Dim dwTotalVirtual As Integer
    Dim dwAvailVirtual As Integer
  End Structure
  Public Declare Sub GlobalMemoryStatus Lib "kernel32" (ByRef lpBuffer As MemoryStatus)

  ' Used on For WinNT
  Public Structure MemoryStatusEx
    Dim dwLength As Integer
    Dim dwMemoryLoad As Integer
    Dim dwTotalPhys As Long
    Dim dwAvailPhys As Long
    Dim dwTotalPageFile As Long
    Dim dwAvailPageFile As Long
    Dim dwTotalVirtual As Long
    Dim dwAvailVirtual As Long
    Dim dwAvailExtendedVirtual As Long
  End Structure
  Public Declare Sub GlobalMemoryStatusEx Lib "kernel32" (ByRef lpBuffer As MemoryStatusEx)

  '*********************************************
  ' Declarations for GetUserName Function
  '*********************************************
  Declare Function GetUserNameA Lib "advapi32.dll" (ByRef lpBuffer As String, ByRef nSize As Integer) As Integer

  '*********************************************
  ' Declarations for Get Computer name
  '*********************************************
  Public Declare Function GetComputerNameA Lib "kernel32" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

  '*********************************************
  ' Declarations for Get CPU Type and Speed
  '*********************************************
  <VBFixedString(260)> Public skeyName As String

  Public Function dbTrim(ByRef s As String) As String
    ' The DBNull test gives an empty string for database nulls. Any other value is returned
    ' trimmed at both ends.
    If IsDBNull(s) Then dbTrim = "" Else dbTrim = Trim(s)
  End Function

  ''' <summary>
  ''' Maps the numeric processor type from GetSystemInfo to a display name, falling back to
  ''' "(Unknown)". It also stores the processor count in sNoOfProcessors as a side effect, which is
  ''' why GetOSInfo calls it and discards the name.
  ''' </summary>
  Public Function GetCPUType() As String
    Dim SysInfo As System_Info
    Dim name As String
    GetSystemInfo(SysInfo)

    Select Case SysInfo.dwProcessorType
      Case 386
        name = "Intel 386"
      Case 486
        name = "Intel 486"
      Case 586
        name = "Intel Pentium"
      Case 4000
        name = "MIPS R4000"
      Case 21064
        name = "DEC Alpha 21064"
      Case 601
        name = "PPC 601"
      Case 603
        name = "PPC 603"
      Case 604
        name = "PPC 604"
      Case 620
        name = "PPC 620"
      Case 70001
        name = "ARM_7TDMI"
      Case 10003
        name = "HITACHI_SH3"
      Case 10004
        name = "HITACHI_SH3E"
      Case 10005
        name = "HITACHI_SH4"
      Case 821
        name = "MOTOROLA_821"
      Case 103
        name = "SHx_SH3"
      Case 104
        name = "SHx_SH4"
      Case 2577
        name = "STRONGARM"
      Case 1824
        name = "ARM720"
      Case 2080
        name = "ARM820"
      Case 2336
        name = "ARM920"
      Case Else
        name = "(Unknown)"
    End Select
    sNoOfProcessors = CStr(SysInfo.dwNumberOrfProcessors)
    GetCPUType = name

  End Function

  Public Sub GetMemInfo()
    Dim temp, multiples As Integer
    Dim stmpMemSize As Double
    Dim tmpMem As MemoryStatusEx
    ' The API reads dwLength to know the record size, so it has to be set before the call.
    tmpMem.dwLength = Len(tmpMem)
    ' Get Memory Status
    GlobalMemoryStatusEx(tmpMem)

    TotalPhysical = tmpMem.dwTotalPhys
    stmpMemSize = (TotalPhysical) / 1048576
    temp = CInt(stmpMemSize)
    ' Totals above 128 MB are rounded to the nearest multiple of 128. For example, 1000 MB gives
    ' CInt(7.8125) = 8, so 1024 MB is shown. Smaller totals are shown as they are.
    If temp > 128 Then
      multiples = CInt(temp / 128)
      If multiples <> 0 Then temp = 128 * multiples
    End If
    sTotalPhysical = CStr(temp) & " MB"

    AvailablePhysical = tmpMem.dwAvailPhys
    ' The available and virtual figures are only converted to whole MB, with no 128 rounding.
    stmpMemSize = (AvailablePhysical) / 1048576
    temp = CInt(stmpMemSize)
    sAvailablePhysical = CStr(temp) & " MB"


    TotalVirtual = tmpMem.dwTotalVirtual
    stmpMemSize = (TotalVirtual) / 1048576
    temp = CInt(stmpMemSize)
    sTotalVirtual = CStr(temp) & " MB"

    AvailableVirtual = tmpMem.dwAvailVirtual
    stmpMemSize = (AvailableVirtual) / 1048576
    temp = CInt(stmpMemSize)
    sAvailableVirtual = CStr(temp) & " MB"

  End Sub

  Public Sub GetOSInfo()
    ' Get the Window Directory Path
    Dim RetVal As Integer
    Dim WINDOWS_DIRECTORY As Integer = 257
    ' The buffer is filled with 257 spaces. GetSystemDirectory writes into it and returns the
    ' number of characters copied, and Left then cuts the path to that length.
    SYSTEMDIR = Space(WINDOWS_DIRECTORY)
    RetVal = GetSystemDirectory(SYSTEMDIR, WINDOWS_DIRECTORY)
    SYSTEMDIR = Left(dbTrim(SYSTEMDIR), RetVal)
    ' Called only for its side effects on the shared CPU and memory variables.
    GetCPUType()
    GetMemInfo()
    Dim OSInfo As OSVersionInfo
    Dim iResult As Short


    ' The size must be set before GetVersionExA fills the record. A zero result means the call
    ' failed, and only a message box follows.
    OSInfo.dwOSVersionInfoSize = Len(OSInfo)
    iResult = GetVersionExA(OSInfo)

    If iResult = 0 Then
      MsgBox("Error Getting Version Information", vbCritical)
    Else

      Select Case OSInfo.dwPlatformId

        ' Win32s on Windows 3.1
        Case (VER_PLATFORM_WIN32s)
          OSPlatform = "Windows 32s"

          ' Win32 on Windows NT
        Case (VER_PLATFORM_WIN32_NT)
          OSPlatform = "Microsoft Windows NT"

          ' Win32 on Windows 9x
        Case (VER_PLATFORM_WIN32_WINDOWS)
          ' On the 9x platform, minor version 0 is labelled 95 and every other minor version 98.
          If OSInfo.dwMinorVersion = 0 Then
            OSPlatform = "Microsoft Windows 95"
          Else
            OSPlatform = "Microsoft Windows 98"
          End If
      End Select

      OSVersion = CStr(OSInfo.dwMajorVersion) & "." & CStr(OSInfo.dwMinorVersion)
      ' Version 5.1 replaces whatever platform label the Select chose, so IsWinNT must test
      ' OSVersion as well.
      If OSVersion = "5.1" Then OSPlatform = "Microsoft Windows XP Professional"
      OSBuild = CStr(OSInfo.dwBuildNumber)

    End If
  End Sub

  Public Function ComputerName() As String
    Dim oKey As Microsoft.Win32.RegistryKey
    ' Reads the configured computer name from HKLM, stores it in sMachineName and returns it.
    oKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Control\ComputerName\ComputerName")
    sMachineName = CStr(oKey.GetValue("ComputerName"))
    oKey.Close()
    ComputerName = sMachineName
  End Function

  Public Sub FormatAlphaNumericString(ByRef sText As String)
    On Error Resume Next
    Dim lCtr As Short, sLetter As String, sReturnText As String
    ' Trailing spaces are dropped first, and then every character that is not a digit, letter,
    ' space or one of - / , . \ ~ : becomes a space, so the length is kept. For example, "A_b#1"
    ' becomes "A b 1".
    sText = RTrim(sText)
    For lCtr = 1 To Len(sText)
      sLetter = Mid(sText, lCtr, 1)
      If (sLetter >= "0" And sLetter <= "9") Or (LCase(sLetter) >= "a" And LCase(sLetter) <= "z") Or sLetter = " " Or sLetter = "-" Or sLetter = "/" Or sLetter = "," Or sLetter = "." Or sLetter = "\" Or sLetter = "~" Or sLetter = ":" Then
        sReturnText = sReturnText & sLetter
      Else
        sReturnText = sReturnText & " "
      End If
    Next
    sText = sReturnText
    On Error GoTo 0
  End Sub

  Public Sub GetSystemUpTime()
    On Error Resume Next
    Dim iDays, iHours, iMinutes, iSeconds As Integer
    Dim iTemp As Integer
    ' Milliseconds since boot are converted to seconds. For example, 93784000 ms gives 93784 s: 26
    ' hours splits into 1 day 2 hours, and 184 s left over gives 3 minutes and 4 seconds. Days
    ' stay 0 when the hours are 23 or fewer.
    iTemp = CInt(GetTickCount() / 1000)

    iHours = iTemp \ 3600
    If iHours > 23 Then
      iDays = iHours \ 24
      iHours = iHours Mod 24
    End If
    iMinutes = (iTemp Mod 3600) \ 60
    iSeconds = (iTemp Mod 3600) Mod 60


    sSystemUpTime = CStr(iDays) & " Days, " & CStr(iHours) & " Hours, " & CStr(iMinutes) & " Minutes, " & CStr(iSeconds) & " Seconds."
    On Error GoTo 0
  End Sub

  Public Function GetCurrentUser() As String
    On Error Resume Next
    Dim tempuser As String
    Dim loc As Long
    tempuser = System.Security.Principal.WindowsIdentity.GetCurrent.Name
    loc = InStr(tempuser, "\")
    If loc > 0 Then tempuser = Mid(tempuser, loc + 1)
    GetCurrentUser = tempuser
    On Error GoTo 0
  End Function

  Public Sub TakeAction(ByVal lAction As Long)
    ' Find out what action to take !
    Select Case lAction
      Case 0
        LogOffNT()
      Case 8
        ShutDownNT()
      Case 2
        RebootNT()
      Case Else
    End Select
  End Sub

  '////////////////////////////////////////////////////////////
  '                Start Of WIN NT SPECIFIC CODE
  '////////////////////////////////////////////////////////////

  Private Sub EnableShutDown()
    ' Errors are ignored and each API result overwrites lRet, so this routine never reports a
    ' failure.
    On Error Resume Next
    Dim hToken As Long
    Dim lRet As Long
    Dim luid As LUID
    Dim tp As TOKEN_PRIVILEGES
    Dim tpPrevious As TOKEN_PRIVILEGES
    ' ReDim(1) allocates two entries, but only index 0 is filled and PrivilegeCount says 1.
    ReDim tp.Privileges(1)
    hToken = GetCurrentProcess()
    ' hToken first holds the current process handle and then receives the token handle opened with
    ' adjust and query rights.
    lRet = OpenProcessToken(hToken, TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, hToken)
    ' An empty system name looks the privilege up on the local machine.
    lRet = LookupPrivilegeValue("", "SeShutdownPrivilege", luid)
    tp.PrivilegeCount = 1
    tp.Privileges(0).Attributes = SE_PRIVILEGE_ENABLED
    tp.Privileges(0).pLuid = luid
    ' Each buffer length is 4 bytes for the count plus 12 bytes per entry. One entry gives 16.
    lRet = AdjustTokenPrivileges(hToken, False, tp, 4 + (12 * tp.PrivilegeCount), tpPrevious, 4 + (12 * tpPrevious.PrivilegeCount))
    lRet = CloseHandle(hToken)
    On Error GoTo 0
  End Sub

  Public Function IsWinNT() As Boolean
    ' This depends on GetOSInfo having already set OSPlatform and OSVersion. Before that, both are
    ' unset and the result is False.
    IsWinNT = (OSPlatform = "Microsoft Windows NT" Or OSVersion = "5.1")
  End Function

  Public Sub ShutDownNT(Optional ByVal Force As Boolean = False)
    Dim lFlags As Long
    lFlags = EWX_SHUTDOWN
    ' Force adds EWX_FORCE, so a forced shutdown passes 1 + 4 = 5.
    If Force Then lFlags = lFlags + EWX_FORCE
    ' The shutdown privilege is enabled only when IsWinNT is true.
    If IsWinNT() Then
      EnableShutDown()
    End If
    ExitWindowsEx(lFlags, 0)
  End Sub

  Public Sub RebootNT(Optional ByVal Force As Boolean = False)
    Dim lFlags As Long
    lFlags = EWX_REBOOT
    If Force Then lFlags = lFlags + EWX_FORCE
    If IsWinNT() Then
      EnableShutDown()
    End If
    ExitWindowsEx(lFlags, 0)
  End Sub

  Public Sub LogOffNT(Optional ByVal Force As Boolean = False)
    Dim lFlags As Long
    lFlags = EWX_LOGOFF
    ' Unlike shutdown and reboot, logoff does not enable any privilege first.
    If Force Then lFlags = lFlags + EWX_FORCE
    ExitWindowsEx(lFlags, 0)
  End Sub
  '////////////////////////////////////////////////////////////
  '                   End Of WIN NT SPECIFIC CODE
  '////////////////////////////////////////////////////////////

  Public Function isAlpha(ByVal schar As String) As Boolean
    ' A period counts as a letter here.
    isAlpha = (LCase(schar) >= "a" And LCase(schar) <= "z") Or schar = "."
  End Function

  Public Function isNumeric(ByVal schar As String) As Boolean
    ' This is an ordinal string comparison. It is exact for one character, but a longer string is
    ' judged by its text order.
    isNumeric = ((schar >= "0") And (schar <= "9"))
  End Function

  Public Sub FindMinMaxPageSize(ByRef sText As String)
    Dim temp As String
    Dim Space1Pos, Space2Pos As Short

    sText = Trim(sText)
    temp = sText

    ' Splits the trimmed text at its first two spaces. For example, "Paging 256 512" leaves
    ' "Paging " in sText, "256" in sMinPageSize and "512" in sMaxPageSize. With no space at all,
    ' sText becomes empty and the whole text goes to sMaxPageSize.
    Space1Pos = InStr(1, sText, " ", CompareMethod.Text)
    sText = Mid(sText, 1, Space1Pos)

    Space2Pos = InStr(Space1Pos + 1, temp, " ", CompareMethod.Text)

    sMinPageSize = RTrim(Mid(temp, Space1Pos + 1, Space2Pos - Space1Pos))
    sMaxPageSize = RTrim(Mid(temp, Space2Pos + 1))

    FormatAlphaNumericString(sMaxPageSize)
  End Sub

  Public Sub CheckForUpdate()
    Dim url As String
    url = "https://updates.example/Software/SIDotNetSetup.exe"
    ' Passes the fixed setup URL to DoFileDownload and discards its return value.
    DoFileDownload(url)
  End Sub


End Module
