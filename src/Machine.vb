' Collects a text description of the local Windows machine, mostly by reading fixed registry keys
' and values and partly through Win32 calls for the OS version, memory status, tick count and
' wave-out devices. The constructor calls GetVersionExA once and caches the version string and
' platform name, which OS, OS_Version and HotFixes read afterwards. The four memory properties
' return Nothing until GetMemInfo has been called, and LocaleLanguage relies on the locale id that
' Locale caches. Nearly every other property reads the registry again on each access and formats
' each entry into a string or a string array. A private tokenizer, fCutWord, uses isAlpha and
' isNumeric to split a string into words, numbers and operators.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Public Class Machine

#Region "Declarations"

    Private Declare Function waveOutGetNumDevs Lib "winmm.dll" () As Integer

    ''' <summary>
    ''' Two Declare overloads bind the same ANSI entry point, and the compiler picks one by the
    ''' structure type of the argument. Only the OSVERSIONINFO form is called, from the constructor.
    ''' </summary>
    Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As _
        OSVERSIONINFOEX) As Integer

    Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As _
        OSVERSIONINFO) As Integer

    ''' <summary>
    ''' Returns the milliseconds since the system started, as an unsigned 32-bit count; SystemUpTime
    ''' converts it to days, hours, minutes and seconds.
    ''' </summary>
    Private Declare Function GetTickCount Lib "kernel32" () As UInteger

    ''' <summary>
    ''' Fills a MemoryStatus with byte counts; GetMemInfo turns them into megabyte strings.
    ''' </summary>
    Private Declare Sub GlobalMemoryStatus Lib "kernel32" _
        (ByRef lpBuffer As MemoryStatus)

    ''' <summary>
    ''' Five Integers followed by a fixed 128-character buffer. Because Declare defaults to ANSI,
    ''' the ByValTStr field is marshalled inline as 128 bytes, so the field order and SizeConst must
    ''' stay as they are.
    ''' </summary>
    Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValTStr, _
          SizeConst:=128)> Public szCSDVersion As String
    End Structure

    Structure OSVERSIONINFOEX
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <VBFixedString(128), MarshalAs(UnmanagedType.ByValTStr, _
          SizeConst:=128)> Public szCSDVersion As String
        Dim wServicePackMajor As Integer
        Dim wServicePackMinor As Integer
        <MarshalAs(UnmanagedType.I4)> <VBFixedArray(2)> Public wReserved As Integer
    End Structure

    ''' <summary>
    ''' The field order matches the native memory status layout, and the byte counts are UInteger so
    ''' that values above 2 GB are not read as negative.
    ''' </summary>
    Private Structure MemoryStatus
        Dim dwLength As Integer
        Dim dwMemoryLoad As Integer
        Dim dwTotalPhys As UInteger
        Dim dwAvailPhys As UInteger
        Dim dwTotalPageFile As UInteger
        Dim dwAvailPageFile As UInteger
        Dim dwTotalVirtual As UInteger
        Dim dwAvailVirtual As UInteger
    End Structure

    ''' <summary>
    ''' Compared against dwPlatformId in the constructor to choose the platform name.
    ''' </summary>
    Private Const VER_PLATFORM_WIN32s As Short = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    Private Const VER_PLATFORM_WIN32_NT As Short = 2

    ''' <summary>
    ''' Each constant pair names a subkey path and a value within it. Most are opened under
    ''' LocalMachine, but LOGON_SERVER_KEY and SYSTEM_LOCALE_KEY are opened under CurrentUser and
    ''' SYSTEM_LOCALE_LANGUAGE_KEY under ClassesRoot.
    ''' </summary>
    Private Const SYSTEM_MANUFACTURER_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\OemInfo"
    Private Const SYSTEM_MANUFACTURER_DATA_KEY As String = "WbemOem"

    ''' <summary>
    ''' TIME_ZONE_NAME_KEY supplies the zone's StandardName, which is then used as a subkey name
    ''' under TIME_ZONE_KEY.
    ''' </summary>
    Private Const TIME_ZONE_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Time Zones"
    Private Const TIME_ZONE_DATA_KEY As String = "Display"
    Private Const TIME_ZONE_NAME_KEY As String = "SYSTEM\CurrentControlSet\Control\TimeZoneInformation"
    Private Const TIME_ZONE_NAME_DATA_KEY As String = "StandardName"

    Private Const SYSTEM_LOCALE_KEY As String = "Control Panel\International"
    Private Const SYSTEM_LOCALE_DATA_KEY As String = "Locale"
    Private Const SYSTEM_LOCALE_LANGUAGE_KEY As String = "MIME\Database\Rfc1766"
    Private Const SYSTEM_LOCALE_LANGUAGE_DATA_KEY As String = "Locale"

    ''' <summary>
    ''' Uses the same path as SYSTEM_MANUFACTURER_KEY; the two differ only in the value they read.
    ''' </summary>
    Private Const SYSTEM_MODEL_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\WindowsUpdate\OemInfo"
    Private Const SYSTEM_MODEL_DATA_KEY As String = "WbemProduct"

    Private Const PRODUCTID_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion"
    Private Const PRODUCTID_DATA_KEY As String = "ProductId"
    Private Const OS_BUILD_TYPE_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const OS_BUILD_TYPE_DATA_KEY As String = "CurrentType"
    Private Const OS_BUILD_NUMBER_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const OS_BUILD_NUMBER_DATA_KEY As String = "CurrentBuildNumber"
    Private Const OS_INSTALL_DATE_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const OS_INSTALL_DATE_DATA_KEY As String = "InstallDate"
    Private Const OS_DIR_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const OS_DIR_DATA_KEY As String = "PathName"

    Private Const REGISTERED_OWNER_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const REGISTERED_OWNER_DATA_KEY As String = "RegisteredOwner"

    Private Const REGISTERED_ORGANIZATION_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
    Private Const REGISTERED_ORGANIZATION_DATA_KEY As String = "RegisteredOrganization"

    Private Const LOGON_SERVER_KEY As String = "Volatile Environment"
    Private Const LOGON_SERVER_DATA_KEY As String = "LOGONSERVER"

    Private Const DOMAIN_KEY As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Telephony"
    Private Const DOMAIN_DATA_KEY As String = "DomainName"
    Private Const DEFAULT_DOMAIN_KEY As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Winlogon"
    Private Const DEFAULT_DOMAIN_DATA_KEY As String = "DefaultDomainName"

    Private Const PAGE_FILE_LOCATION_KEY As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Memory Management"
    Private Const PAGE_FILE_LOCATION_DATA_KEY As String = "PagingFiles"

    Private Const SYSTEM_TYPE_KEY As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
    Private Const SYSTEM_TYPE_DATA_KEY As String = "PROCESSOR_ARCHITECTURE"

    Private Const SYSTEM_NO_OF_PROCESSORS_KEY As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
    Private Const SYSTEM_NO_OF_PROCESSORS_DATA_KEY As String = "NUMBER_OF_PROCESSORS"

    Private Const SYSTEM_PROCESSOR_INFO_KEY As String = "SYSTEM\CurrentControlSet\Control\Session Manager\Environment"
    Private Const SYSTEM_PROCESSOR_INFO_DATA_KEY As String = "PROCESSOR_IDENTIFIER"

    Private Const SYSTEM_BIOS_KEY As String = "HARDWARE\DESCRIPTION\System"
    Private Const SYSTEM_BIOS_DATA_KEY As String = "SystemBiosVersion"

    Private Const BOOT_DEVICE_KEY As String = "SYSTEM\Setup"
    Private Const BOOT_DEVICE_DATA_KEY As String = "SystemPartition"

    ''' <summary>
    ''' Holds "major.minor" as set by the constructor, for example "5.1". HotFixes compares it as a
    ''' string to decide whether to add the Windows XP update group.
    ''' </summary>
    Private OSVersion As String
    ''' <summary>
    ''' Set to True in the constructor only when the platform id is the NT one.
    ''' </summary>
    Private bWinNT As Boolean = False
    Private OSBuild As String
    Private OSPlatform As String
    ''' <summary>
    ''' Cache shared by Locale, which writes it on every call, and LocaleLanguage, which fills it
    ''' through Locale when it is still empty.
    ''' </summary>
    Private sLocaleId As String
    ''' <summary>
    ''' These four strings stay Nothing until GetMemInfo runs, so their properties depend on that
    ''' call having been made first.
    ''' </summary>
    Private sTotalVirtual As String
    Private sTotalPhysical As String
    Private sAvailablePhysical As String
    Private sAvailableVirtual As String

    Private iTotalMonitors As Integer

#End Region
    Sub New()
        ' Covers the whole constructor, so a failing API call or a missing registry key skips only
        ' its own statement, and the fields it would have set keep their defaults.
        On Error Resume Next
        Dim os As OSVERSIONINFO
        Dim dret As Short

        ' GetVersionExA reads this size field to tell which structure it was given; Len counts the
        ' VBFixedString buffer as part of that size.
        os.dwOSVersionInfoSize = Len(os)
        dret = GetVersionExA(os)

        ' Builds the version as text, for example major 5 and minor 1 give "5.1". Later
        ' comparisons rely on this exact format.
        OSVersion = (os.dwMajorVersion & "." & os.dwMinorVersion)

        Select Case os.dwPlatformId
            Case VER_PLATFORM_WIN32s
                OSPlatform = "Windows 32s"
            Case VER_PLATFORM_WIN32_WINDOWS
                ' Within the Windows 9x platform id, minor version 0 is named 95 and any other
                ' minor version is named 98.
                If (os.dwMinorVersion = 0) Then
                    OSPlatform = "Microsoft Windows 95"
                Else
                    OSPlatform = "Microsoft Windows 98"
                End If
            Case VER_PLATFORM_WIN32_NT
                bWinNT = True
                OSPlatform = "Microsoft Windows NT"
        End Select


        ' This check runs after the Select and overrides its result, whatever the platform id.
        ' "5.1" and "5.2" get their own names, and every other version keeps the Select's name; an
        ' unmatched platform id leaves OSPlatform as Nothing.
        If (OSVersion = "5.1") Then
            OSPlatform = "Microsoft Windows XP"
        ElseIf (OSVersion = "5.2") Then
            OSPlatform = "Microsoft Windows .NET Server"
        End If

        ' The integer build number is converted implicitly to a string.
        OSBuild = os.dwBuildNumber
        ' If the DISPLAY key is absent, OpenSubKey returns Nothing and this statement and the next
        ' both fail. Under Resume Next, iTotalMonitors then stays 0.
        Dim vMonitors = Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\DISPLAY").GetSubKeyNames
        iTotalMonitors = UBound(vMonitors)
        On Error GoTo 0
    End Sub

    Public ReadOnly Property TotalMonitors() As Integer
        Get
            Return iTotalMonitors
        End Get
    End Property

    Public ReadOnly Property TotalVirtualMemory() As String
        Get
            Return sTotalVirtual
        End Get
    End Property

    Public ReadOnly Property TotalPhysicalMemory() As String
        Get
            Return sTotalPhysical
        End Get
    End Property

    Public ReadOnly Property AvailablePhysicalMemory() As String
        Get
            Return sAvailablePhysical
        End Get
    End Property

    Public ReadOnly Property AvailableVirtualMemory() As String
        Get
            Return sAvailableVirtual
        End Get
    End Property
    Public ReadOnly Property OS_Version() As String
        Get
            Return OSVersion
        End Get
    End Property


    Public ReadOnly Property OS() As String
        Get
            Return OSPlatform
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            On Error Resume Next
            ' Reads the computer name from the ComputerName control key. Because of Resume Next, a
            ' missing key returns Nothing instead of throwing.
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
          ("SYSTEM\CurrentControlSet\Control\ComputerName\ComputerName").GetValue("ComputerName")
            On Error GoTo 0
            Return sReg
        End Get
    End Property

    Public ReadOnly Property NetworkCards() As String()
        Get
            On Error Resume Next
            Dim vNICs = Registry.LocalMachine.OpenSubKey _
            ("SOFTWARE\Microsoft\Windows NT\CurrentVersion\NetworkCards").GetSubKeyNames
            Dim iCount As Integer
            ' The array is sized from the subkey names. With no subkeys, UBound is -1, so the
            ' array has no elements and the loop does not run.
            Dim sCards(UBound(vNICs)) As String

            ' Each slot receives the Description value of the matching card subkey, in the order
            ' that GetSubKeyNames returns them.
            For iCount = 0 To UBound(vNICs)
                sCards(iCount) = Registry.LocalMachine.OpenSubKey _
                ("SOFTWARE\Microsoft\Windows NT\CurrentVersion\NetworkCards\" & vNICs(iCount)).GetValue("Description")

            Next
            On Error GoTo 0
            Return sCards
        End Get
    End Property

    Public ReadOnly Property Processors() As String()
        Get
            On Error Resume Next
            ' One subkey exists per processor entry, and each one produces one formatted string.
            Dim vCPUs = Registry.LocalMachine.OpenSubKey _
            ("HARDWARE\DESCRIPTION\System\CentralProcessor").GetSubKeyNames
            Dim iCount As Integer
            Dim sCPUs(UBound(vCPUs)) As String

            For iCount = 0 To UBound(vCPUs)
                sCPUs(iCount) = Registry.LocalMachine.OpenSubKey _
                ("HARDWARE\DESCRIPTION\System\CentralProcessor\" & vCPUs(iCount)).GetValue("Identifier")
                ' Identifier, VendorIdentifier and ~MHz are joined with single spaces and followed
                ' by " MHz". Concatenating with & turns a missing value into an empty string, so a
                ' gap appears instead of an error.
                sCPUs(iCount) = sCPUs(iCount) & " " & _
                    Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\" & vCPUs(iCount)).GetValue("VendorIdentifier")
                sCPUs(iCount) = sCPUs(iCount) & " " & _
                    Registry.LocalMachine.OpenSubKey("HARDWARE\DESCRIPTION\System\CentralProcessor\" & vCPUs(iCount)).GetValue("~MHz")
                sCPUs(iCount) = sCPUs(iCount) & " MHz"
            Next

            On Error GoTo 0
            Return sCPUs
        End Get
    End Property

    Public ReadOnly Property Printers() As String()
        Get
            On Error Resume Next
            Dim vPrinters = Registry.LocalMachine.OpenSubKey _
            ("System\CurrentControlSet\Control\Print\Printers").GetSubKeyNames
            Dim iCount As Integer
            ' The printer subkey names are copied unchanged as the printer names.
            Dim sPrinters(UBound(vPrinters)) As String

            For iCount = 0 To UBound(vPrinters)
                sPrinters(iCount) = vPrinters(iCount)
            Next

            On Error GoTo 0
            Return sPrinters
        End Get
    End Property

    Public ReadOnly Property TimeZone() As String
        Get
            On Error Resume Next
            ' StandardName is read first and names the subkey under Time Zones. For example,
            ' "Pacific Standard Time" looks up "Time Zones\Pacific Standard Time" and returns its
            ' Display value. Any error leaves whatever was assigned last.
            TimeZone = Registry.LocalMachine.OpenSubKey(TIME_ZONE_NAME_KEY).GetValue(TIME_ZONE_NAME_DATA_KEY)
            ' Inside its own getter, the property name acts as the return variable. Reading
            ' TimeZone here gives the StandardName that the previous line stored.
            TimeZone = Registry.LocalMachine.OpenSubKey(TIME_ZONE_KEY & "\" & TimeZone).GetValue(TIME_ZONE_DATA_KEY)
            On Error GoTo 0
        End Get
    End Property

    Public ReadOnly Property CurrentUser() As String
        Get
            On Error Resume Next
            Dim sName As String
            Dim l As Long
            sName = System.Security.Principal.WindowsIdentity.GetCurrent.Name
            l = InStr(sName, "\")
            ' InStr is 1-based, so the Mid call keeps everything after the first backslash:
            ' "SOMEDOMAIN\someuser" becomes "someuser". A name with no backslash is returned
            ' unchanged.
            If l > 0 Then sName = Mid(sName, l + 1)
            On Error GoTo 0
            Return sName
        End Get
    End Property

    Public ReadOnly Property HotFixes() As String()
        Get
            On Error Resume Next
            Dim vHotFixes As Object
            Dim vSubHotFixes As Object
            ' iCount is always the next free slot in sHotFixes, across all the update groups that
            ' follow.
            Dim iCount As Integer = 0
            Dim sSubKey As String
            Dim iCount1 As Integer
            Dim iCount2 As Integer
            Dim iCount3 As Integer


            vHotFixes = Registry.LocalMachine.OpenSubKey _
            ("SOFTWARE\Microsoft\Windows NT\CurrentVersion\HotFix").GetSubKeyNames
            ' The first group (HotFix) sets the initial size. Each entry is stored as "subkey name
            ' - description".
            Dim sHotFixes(UBound(vHotFixes)) As String

            For iCount1 = 0 To UBound(vHotFixes)
                sHotFixes(iCount) = vHotFixes(iCount1)
                sHotFixes(iCount) = sHotFixes(iCount) & " - " & _
                    Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion\HotFix\" & vHotFixes(iCount1)).GetValue("Fix Description")
                iCount += 1
            Next

            ' Under .NETFramework, each child key holds its own update subkeys, so this group is
            ' read two levels deep.
            vHotFixes = Registry.LocalMachine.OpenSubKey _
           ("SOFTWARE\Microsoft\Updates\.NETFramework").GetSubKeyNames

            For iCount1 = 0 To UBound(vHotFixes)
                sSubKey = "SOFTWARE\Microsoft\Updates\.NETFramework\" & vHotFixes(iCount1)
                vSubHotFixes = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                ' Each growth step resizes the array to exactly iCount plus the size of the new
                ' group. For example, with 3 entries already stored (iCount = 3) and 2 new
                ' subkeys, UBound becomes 1 + 3 = 4, giving slots 3 and 4 for the new entries.
                ReDim Preserve sHotFixes(UBound(vSubHotFixes) + iCount)
                For iCount2 = 0 To UBound(vSubHotFixes)
                    sHotFixes(iCount) = vSubHotFixes(iCount2)
                    sHotFixes(iCount) = sHotFixes(iCount) & " - " & _
                        Registry.LocalMachine.OpenSubKey(sSubKey & "\" & vSubHotFixes(iCount2)).GetValue("Description")
                    iCount += 1
                Next
            Next

            ' DataAccess and Windows Media Player are flat groups: the subkeys sit directly under
            ' the group key and their Description values are read there.
            vHotFixes = Registry.LocalMachine.OpenSubKey _
                ("SOFTWARE\Microsoft\Updates\DataAccess").GetSubKeyNames
            ReDim Preserve sHotFixes(UBound(vHotFixes) + iCount)

            For iCount1 = 0 To UBound(vHotFixes)
                sHotFixes(iCount) = vHotFixes(iCount1)
                sHotFixes(iCount) = sHotFixes(iCount) & " - " & _
                    Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Updates\DataAccess\" & vHotFixes(iCount1)).GetValue("Description")
                iCount += 1
            Next

            vHotFixes = Registry.LocalMachine.OpenSubKey _
              ("SOFTWARE\Microsoft\Updates\Windows Media Player").GetSubKeyNames
            ReDim Preserve sHotFixes(UBound(vHotFixes) + iCount)

            For iCount1 = 0 To UBound(vHotFixes)
                sHotFixes(iCount) = vHotFixes(iCount1)
                sHotFixes(iCount) = sHotFixes(iCount) & " - " & _
                    Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Updates\Windows Media Player\" & vHotFixes(iCount1)).GetValue("Description")
                iCount += 1
            Next

            ' Depends on the version string that the constructor cached. Only "5.1" adds the
            ' Windows XP group, which is read two levels deep like .NETFramework.
            If OSVersion = "5.1" Then
                vHotFixes = Registry.LocalMachine.OpenSubKey _
                  ("SOFTWARE\Microsoft\Updates\Windows XP").GetSubKeyNames

                For iCount3 = 0 To UBound(vHotFixes)
                    vSubHotFixes = Registry.LocalMachine.OpenSubKey _
                    ("SOFTWARE\Microsoft\Updates\Windows XP\" & vHotFixes(iCount3)).GetSubKeyNames

                    ReDim Preserve sHotFixes(UBound(vSubHotFixes) + iCount)

                    For iCount1 = 0 To UBound(vSubHotFixes)
                        sHotFixes(iCount) = vSubHotFixes(iCount1)
                        sHotFixes(iCount) = sHotFixes(iCount) & " - " & _
                            Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Updates\Windows XP\" & vHotFixes(iCount3) & "\" & _
                                                      vSubHotFixes(iCount1)).GetValue("Description")
                        iCount += 1
                    Next


                Next

            End If


            ' Under Resume Next, any failing step in the groups above, such as a missing group
            ' key, is skipped and the next statement runs, so the array holds whatever was
            ' gathered before and after the failure.
            On Error GoTo 0
            Return sHotFixes
        End Get
    End Property

    Public ReadOnly Property Locale() As String
        Get
            On Error Resume Next
            ' Reads the Locale value under CurrentUser and refreshes the shared sLocaleId cache on
            ' every call.
            sLocaleId = Registry.CurrentUser.OpenSubKey _
             (SYSTEM_LOCALE_KEY).GetValue("Locale")
            On Error GoTo 0
            Return sLocaleId
        End Get
    End Property

    Public ReadOnly Property LocaleLanguage() As String
        Get
            ' In VB, Nothing compares equal to "", so the first access before any call to Locale
            ' also fills the cache.
            If sLocaleId = "" Then sLocaleId = Locale
            ' Mid(sLocaleId, 5) keeps the characters from position 5 onward and uses them as the
            ' value name under the Rfc1766 key. For example, "00000409" becomes "0409". This
            ' getter has no error handler.
            Dim sReg As String = Registry.ClassesRoot.OpenSubKey _
            (SYSTEM_LOCALE_LANGUAGE_KEY).GetValue(Mid(sLocaleId, 5))

            Return sReg
        End Get
    End Property

    Public ReadOnly Property Manufacturer() As String
        Get
            ' This getter and the other single-value getters below without On Error chain
            ' OpenSubKey and GetValue directly. An absent key makes OpenSubKey return Nothing, and
            ' the chained call then throws to the caller; an absent value alone only returns
            ' Nothing.
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
             (SYSTEM_MANUFACTURER_KEY).GetValue(SYSTEM_MANUFACTURER_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property Model() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
             (SYSTEM_MODEL_KEY).GetValue(SYSTEM_MODEL_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property ProductId() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
            (PRODUCTID_KEY).GetValue(PRODUCTID_DATA_KEY)

            Return sReg
        End Get
    End Property


    Public ReadOnly Property OSBuildType() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
            (OS_BUILD_TYPE_KEY).GetValue(OS_BUILD_TYPE_DATA_KEY)

            Return sReg
        End Get
    End Property

    ''' <summary>
    ''' This re-reads the build number from the registry, independently of the build number that the
    ''' constructor got from GetVersionExA.
    ''' </summary>
    Public ReadOnly Property OSBuildNumber() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
           (OS_BUILD_NUMBER_KEY).GetValue(OS_BUILD_NUMBER_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property OSDirectory() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
           (OS_DIR_KEY).GetValue(OS_DIR_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property RegisteredOwner() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
           (REGISTERED_OWNER_KEY).GetValue(REGISTERED_OWNER_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property RegisteredOrganisation() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
           (REGISTERED_ORGANIZATION_KEY).GetValue(REGISTERED_ORGANIZATION_DATA_KEY)
            Return sReg
        End Get
    End Property


    Public ReadOnly Property OSInstallDate() As String
        Get
            On Error Resume Next
            ' InstallDate counts the seconds after 1 Jan 1970 UTC and is shown in local time. The
            ' result is returned as a date string in the current culture's format.
            Dim sReg As String = Registry.LocalMachine.OpenSubKey(OS_INSTALL_DATE_KEY).GetValue(OS_INSTALL_DATE_DATA_KEY)
            Dim lDate As Integer
            ' The stored value is treated as a count of seconds that fits in an Integer; a
            ' conversion failure is skipped under Resume Next.
            lDate = CInt(sReg)
            sReg = DateAdd(DateInterval.Second, lDate, #1/1/1970#).ToLocalTime
            On Error GoTo 0
            Return sReg
        End Get
    End Property

    Public ReadOnly Property LogOnServer() As String
        Get
            ' Read from the current user's volatile environment, not from LocalMachine.
            Dim sReg As String = Registry.CurrentUser.OpenSubKey _
             (LOGON_SERVER_KEY).GetValue(LOGON_SERVER_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property SystemType() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
             (SYSTEM_TYPE_KEY).GetValue(SYSTEM_TYPE_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property SystemBIOS() As String()
        Get
            ' A multi-string registry value comes back as a string array, and each element is one
            ' line of the BIOS version text.
            Dim vReg As String() = Registry.LocalMachine.OpenSubKey _
            (SYSTEM_BIOS_KEY).GetValue(SYSTEM_BIOS_DATA_KEY)
            Return vReg
        End Get
    End Property

    Public ReadOnly Property HasSoundCard() As String
        Get
            ' waveOutGetNumDevs returns how many waveform output devices exist, and any count
            ' above zero gives "Yes".
            If waveOutGetNumDevs > 0 Then
                Return "Yes"
            End If

            Return "No"
        End Get
    End Property

    Public ReadOnly Property Domain() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
            (DOMAIN_KEY).GetValue(DOMAIN_DATA_KEY)

            ' A missing Telephony value compares equal to "" as well, so both an absent value and
            ' an empty one fall back to the Winlogon DefaultDomainName.
            If sReg = "" Then
                sReg = Registry.LocalMachine.OpenSubKey _
               (DEFAULT_DOMAIN_KEY).GetValue(DEFAULT_DOMAIN_DATA_KEY)

            End If


            Return sReg
        End Get
    End Property


    Public ReadOnly Property SystemUpTime() As String
        Get
            Dim ti As Integer
            Dim Day As Integer
            Dim Hour As Integer
            Dim Minute As Integer
            Dim Secs As Integer
            Dim str As String

            ' Dividing with / gives a Double, and CInt rounds it to the nearest whole second, with
            ' halves going to the even number: 1500 ms gives 2 and 2500 ms also gives 2.
            ti = CInt(GetTickCount() / 1000)

            If ti < 3600 Then
                Hour = 0
            Else
                Hour = ti \ 3600
            End If

            ' Day is set only when there are 24 or more hours; otherwise it keeps its default of
            ' 0.
            If Hour > 23 Then
                Day = Hour \ 24
                Hour = Hour Mod 24
            End If

            ' Minutes and seconds come from the remainder within the current hour, so they do not
            ' depend on the day split above.
            Minute = (ti Mod 3600) \ 60
            Secs = ti Mod 3600 Mod 60

            ' For example, ti = 90061 gives Hour 25, which becomes Day 1 and Hour 1; 90061 Mod
            ' 3600 is 61, which gives 1 minute and 1 second. The result is "1 Days, 1 Hours, 1
            ' Minutes, 1 Seconds."
            str = CStr(Day) & " Days, " & CStr(Hour) & " Hours, " & CStr(Minute) & " Minutes, " & _
                CStr(Secs) & " Seconds."
            Return str
        End Get
    End Property

    Private Function ScreenPixelWidth() As Short
        ' The primary screen's pixel width is narrowed to Short.
        ScreenPixelWidth = Screen.PrimaryScreen.Bounds.Width
    End Function


    Private Function ScreenPixelHeight() As Short
        ScreenPixelHeight = Screen.PrimaryScreen.Bounds.Height
    End Function

    Public ReadOnly Property ScreenResolution() As String
        Get
            ' For example, a 1920 by 1080 primary screen gives "1920 X 1080".
            Return CStr(ScreenPixelWidth()) & " X " & CStr(ScreenPixelHeight())
        End Get

    End Property

    Public ReadOnly Property BootDevice() As String
        Get
            Dim sReg As String = Registry.LocalMachine.OpenSubKey _
             (BOOT_DEVICE_KEY).GetValue(BOOT_DEVICE_DATA_KEY)
            Return sReg
        End Get
    End Property

    Public ReadOnly Property PagingFileLocation() As String()
        Get
            ' PagingFiles is a multi-string value, and each element describes one paging file.
            Dim vReg As String() = Registry.LocalMachine.OpenSubKey _
             (PAGE_FILE_LOCATION_KEY).GetValue(PAGE_FILE_LOCATION_DATA_KEY)
            Return vReg

        End Get
    End Property

    Private Function fCutWord(ByRef sInLine As String) As String

        Dim sChar As String
        Dim iWordBegin As Integer ' = Begin das aktuellen Wortes
        Dim bNicht As Boolean
        Dim sWord As String

        ' Mid is 1-based and character 1 is already in sWord, so scanning starts at position 2.
        iWordBegin = 2
        sChar = ""
        bNicht = False
        sWord = ""
        'Wenn Länge von sInLine größer als 0
        If Len(sInLine) Then
            ' Aktuelles Zeichen
            sChar = Mid(sInLine, 1, 1)
            'nach Anfang des Wortes gucken
            Select Case LCase(sChar)
                'Wenn End of Line
                Case ""
                    fCutWord = ""

                    'Wenn's ein Buchstabe is
                Case "a" To "z"
                    sWord = sChar
                    ' An identifier continues through letters, digits, underscores and periods,
                    ' because isAlpha accepts ".". Past the end, Mid returns "", which fails every
                    ' test, so the loop also stops at the end of the string. For example, "ab.c+1"
                    ' yields "ab.c".
                    While (isAlpha(Mid(sInLine, iWordBegin, 1)) Or isNumeric(Mid(sInLine, iWordBegin, 1)) Or Mid(sInLine, iWordBegin, 1) = "_") And iWordBegin <= Len(sInLine)
                        sWord = sWord & Mid(sInLine, iWordBegin, 1)
                        iWordBegin = iWordBegin + 1
                    End While
                    fCutWord = sWord
                    ' sInLine is ByRef, so the caller's string loses the token just returned. In
                    ' the example above it is left as "+1", ready for the next call.
                    sInLine = Mid(sInLine, iWordBegin)


                    'Wenn's eine Nummer is
                Case "0" To "9"
                    sWord = sChar
                    ' A number is a run of digits only, so "12.5" yields "12" and leaves ".5".
                    While isNumeric(Mid(sInLine, iWordBegin, 1)) And iWordBegin <= Len(sInLine)
                        sWord = sWord & Mid(sInLine, iWordBegin, 1)
                        iWordBegin = iWordBegin + 1
                    End While
                    fCutWord = sWord
                    sInLine = Mid(sInLine, iWordBegin)


                    'Wenn's Zeichen is
                Case "<"
                    ' Two-character operators are tried before the single "<": "<=5" yields "<=",
                    ' "<>x" yields "<>" and "<5" yields "<".
                    If Len(sInLine) > 1 Then
                        'kleiner gleich
                        If Mid(sInLine, 2, 1) = "=" Then
                            fCutWord = "<="
                            sInLine = Mid(sInLine, 3)
                            ''ungleich
                        ElseIf Mid(sInLine, 2, 1) = ">" Then
                            fCutWord = "<>"
                            sInLine = Mid(sInLine, 3)
                        Else
                            fCutWord = "<"
                            sInLine = Mid(sInLine, 2)
                        End If
                    ElseIf Len(sInLine) = 1 Then
                        sInLine = ""
                        fCutWord = sChar
                    End If

                Case ">"
                    If Len(sInLine) > 1 Then
                        'größer gleich
                        If Mid(sInLine, 2, 1) = "=" Then
                            fCutWord = ">="
                            sInLine = Mid(sInLine, 3)
                        Else
                            fCutWord = ">"
                            sInLine = Mid(sInLine, 2)
                        End If
                    ElseIf Len(sInLine) = 1 Then
                        sInLine = ""
                        fCutWord = sChar
                    End If

                Case "/"
                    sWord = sChar
                    ' A slash starts a path-like token that also takes further slashes: "/a/b c"
                    ' yields "/a/b" and leaves " c".
                    While (isAlpha(Mid(sInLine, iWordBegin, 1)) Or isNumeric(Mid(sInLine, iWordBegin, 1)) Or Mid(sInLine, iWordBegin, 1) = "_" Or Mid(sInLine, iWordBegin, 1) = "/") And iWordBegin <= Len(sInLine)
                        sWord = sWord & Mid(sInLine, iWordBegin, 1)
                        iWordBegin = iWordBegin + 1
                    End While
                    fCutWord = sWord
                    sInLine = Mid(sInLine, iWordBegin)
                Case "!"
                    If Len(sInLine) > 1 Then
                        ' != 
                        If Mid(sInLine, 2, 1) = "=" Then
                            fCutWord = "!="
                            sInLine = Mid(sInLine, 3)
                        Else
                            fCutWord = "!"
                            sInLine = Mid(sInLine, 2)
                        End If
                    ElseIf Len(sInLine) = 1 Then
                        sInLine = ""
                        fCutWord = sChar
                    End If


                    'wenn einzelnes Zeichen...
                Case Else
                    ' Any other character, including a space, is returned as a token of its own
                    ' and removed, so the caller sees whitespace as tokens too.
                    fCutWord = sChar
                    sInLine = Mid(sInLine, 2)
            End Select
        End If
    End Function

    ':::isAlpha:TRUE if schar is alphabetic
    Private Function isAlpha(ByVal schar As String) As Boolean

        ' Tests a single character: a through z in either case, plus the period. An empty string
        ' sorts before "a" and gives False.
        Return ((LCase(schar) >= "a" And LCase(schar) <= "z") Or schar = ".")

    End Function


    ':::isNumeric:TRUE if schar is numeric
    Private Function isNumeric(ByVal schar As String) As Boolean

        ' Within this class, unqualified calls to isNumeric resolve to this member rather than the
        ' runtime IsNumeric. It tests one character against "0" to "9", and "" gives False.
        Return (schar >= "0" And schar <= "9")
    End Function

    Public Sub GetMemInfo()
        Dim mStatus As MemoryStatus
        ' All values come from one snapshot, so the four strings set below agree with each other.
        GlobalMemoryStatus(mStatus)
        Dim iVal As Long
        Dim iRound As Integer
        Dim iTemp As Integer

        ' Bytes are divided by 1048576 (1024 * 1024) to give megabytes.
        iVal = mStatus.dwTotalPhys
        ' Bytes are divided by 1024*1024. Assigning the result to an Integer rounds it to the
        ' nearest whole number instead of truncating.
        iRound = iVal / 1048576

        ' Totals above 128 MB are rounded to the nearest multiple of 128. For example, 1000 / 128
        ' = 7.8125 rounds to 8, giving 1024 MB, and 900 / 128 = 7.03 rounds to 7, giving 896 MB.
        If iRound > 128 Then
            iTemp = iRound / 128
            If iTemp <> 0 Then
                iRound = 128 * iTemp
            End If
        End If

        sTotalPhysical = iRound & " MB"

        iVal = mStatus.dwAvailPhys
        ' Available physical memory and both virtual figures use plain megabyte rounding, without
        ' the multiple-of-128 step.
        iRound = iVal / 1048576
        sAvailablePhysical = CStr(iRound) & " MB"

        iVal = mStatus.dwTotalVirtual
        iRound = iVal / 1048576
        sTotalVirtual = CStr(iRound) & " MB"

        iVal = mStatus.dwAvailVirtual
        iRound = iVal / 1048576
        sAvailableVirtual = CStr(iRound) & " MB"
    End Sub

    Public ReadOnly Property Monitors() As String()
        Get
            Dim vMonitors = Registry.LocalMachine.OpenSubKey _
            ("SYSTEM\CurrentControlSet\Enum\DISPLAY").GetSubKeyNames
            Dim sSubKey As String
            Dim vSubKeys As Object
            Dim iCount As Integer
            ' One slot is created per DISPLAY subkey, so slots for Default_Monitor entries stay
            ' Nothing and the array length equals the number of subkeys.
            Dim sMonitors(UBound(vMonitors)) As String
            For iCount = 0 To UBound(vMonitors)
                ' vbTextCompare makes the Default_Monitor match case-insensitive.
                If StrComp(vMonitors(iCount), "Default_Monitor", vbTextCompare) = 0 Then

                Else
                    sSubKey = "SYSTEM\CurrentControlSet\Enum\DISPLAY\" & vMonitors(iCount)
                    vSubKeys = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                    ' Only the first instance subkey of each monitor is read, and the result is
                    ' stored as "DeviceDesc+Mfg".
                    sMonitors(iCount) = Registry.LocalMachine.OpenSubKey _
                      (sSubKey & "\" & vSubKeys(0)).GetValue("DeviceDesc")
                    sMonitors(iCount) = sMonitors(iCount) & "+" & _
                           Registry.LocalMachine.OpenSubKey _
                            (sSubKey & "\" & vSubKeys(0)).GetValue("Mfg")

                End If
            Next

            Return sMonitors
        End Get
    End Property

    Public ReadOnly Property CDROMs() As String()
        Get
            Dim vReg As Object
            Dim vSubKeys As Object
            Dim iCount, iCount1 As Integer
            Dim sClass As String
            Dim sSubKey As String
            Dim sCDROMs(0) As String

            vReg = Registry.LocalMachine.OpenSubKey _
             ("SYSTEM\CurrentControlSet\Enum\IDE").GetSubKeyNames
            iCount = 0

            For iCount1 = 0 To UBound(vReg)
                sSubKey = "SYSTEM\CurrentControlSet\Enum\IDE\" & vReg(iCount1)
                vSubKeys = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                ' The device class is taken from the first instance subkey of each IDE device
                ' only.
                sClass = Registry.LocalMachine.OpenSubKey _
                   (sSubKey & "\" & vSubKeys(0)).GetValue("Class")
                If StrComp(sClass, "CDROM", vbTextCompare) = 0 Then
                    sCDROMs(iCount) = Registry.LocalMachine.OpenSubKey _
                      (sSubKey & "\" & vSubKeys(0)).GetValue("FriendlyName")
                    iCount = iCount + 1
                    ReDim Preserve sCDROMs(UBound(sCDROMs) + 1)

                End If
            Next
            ' Removing the spare slot leaves one element per CD-ROM: two matches give three slots,
            ' trimmed to two, and no match trims to an empty array.
            ReDim Preserve sCDROMs(UBound(sCDROMs) - 1)
            Return sCDROMs
        End Get
    End Property

    Public ReadOnly Property HDDs() As String()
        Get
            Dim vReg As Object
            Dim vSubKeys As Object
            Dim iCount, iCount1 As Integer
            Dim sClass As String
            Dim sSubKey As String
            Dim sHDDs(0) As String

            vReg = Registry.LocalMachine.OpenSubKey _
             ("SYSTEM\CurrentControlSet\Enum\IDE").GetSubKeyNames
            iCount = 0


            For iCount1 = 0 To UBound(vReg)
                sSubKey = "SYSTEM\CurrentControlSet\Enum\IDE\" & vReg(iCount1)
                vSubKeys = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                sClass = Registry.LocalMachine.OpenSubKey _
                   (sSubKey & "\" & vSubKeys(0)).GetValue("Class")
                If StrComp(sClass, "DiskDrive", vbTextCompare) = 0 Then
                    sHDDs(iCount) = Registry.LocalMachine.OpenSubKey _
                      (sSubKey & "\" & vSubKeys(0)).GetValue("FriendlyName")
                    iCount = iCount + 1
                    ReDim Preserve sHDDs(UBound(sHDDs) + 1)
                End If
            Next

            ' The SCSI loop continues with the same iCount and spare slot, so SCSI disks are
            ' appended after the IDE ones before the final trim.
            vReg = Registry.LocalMachine.OpenSubKey _
             ("SYSTEM\CurrentControlSet\Enum\SCSI").GetSubKeyNames


            For iCount1 = 0 To UBound(vReg)
                sSubKey = "SYSTEM\CurrentControlSet\Enum\SCSI\" & vReg(iCount1)
                vSubKeys = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                sClass = Registry.LocalMachine.OpenSubKey _
                   (sSubKey & "\" & vSubKeys(0)).GetValue("Class")
                If StrComp(sClass, "DiskDrive", vbTextCompare) = 0 Then
                    sHDDs(iCount) = Registry.LocalMachine.OpenSubKey _
                      (sSubKey & "\" & vSubKeys(0)).GetValue("FriendlyName")
                    iCount = iCount + 1
                    ReDim Preserve sHDDs(UBound(sHDDs) + 1)

                End If
            Next
            ReDim Preserve sHDDs(UBound(sHDDs) - 1)
            Return sHDDs


        End Get
    End Property

    Public ReadOnly Property MonitorManufacturer() As String
        Get
            Dim vMonitors = Registry.LocalMachine.OpenSubKey _
            ("SYSTEM\CurrentControlSet\Enum\DISPLAY").GetSubKeyNames
            Dim sSubKey As String
            Dim vSubKeys As Object
            Dim iCount As Integer
            Dim sManuf As String


            ' sManuf is overwritten on each non-default entry, so the Mfg of the last such monitor
            ' is returned, or Nothing if there is none.
            For iCount = 0 To UBound(vMonitors)

                If StrComp(vMonitors(iCount), "Default_Monitor", vbTextCompare) = 0 Then

                Else
                    sSubKey = "SYSTEM\CurrentControlSet\Enum\DISPLAY\" & vMonitors(iCount)
                    vSubKeys = Registry.LocalMachine.OpenSubKey(sSubKey).GetSubKeyNames
                    sManuf = Registry.LocalMachine.OpenSubKey _
                      (sSubKey & "\" & vSubKeys(0)).GetValue("Mfg")
                End If
            Next
            Return sManuf
        End Get
    End Property

    Public ReadOnly Property StartupPrograms() As String()
        Get
            Dim vReg = Registry.LocalMachine.OpenSubKey _
            ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").GetValueNames
            Dim iCount As Integer
            ' With no values under Run, UBound is -1 and an empty array is returned.
            Dim sStartPrograms(UBound(vReg)) As String

            For iCount = 0 To UBound(vReg)
                ' Each entry pairs the value name with its command text, in the form "name from
                ' Path:command".
                sStartPrograms(iCount) = vReg(iCount) & " from Path:" & Registry.LocalMachine.OpenSubKey _
                       ("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").GetValue(vReg(iCount))
            Next
            Return sStartPrograms
        End Get
    End Property

End Class
