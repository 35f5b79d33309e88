''' <summary>
''' Holds program-wide state as module fields and constants, so any form can read or set them
''' without passing references. frmConfirm reads lAction to choose its title. When the user
''' confirms, it writes vScheduledTime and shows sAction in the status bar. The string constants are
''' fixed captions, each ending with a colon.
''' </summary>
Module Defines

    ''' <summary>
    ''' A bare file name with no folder part.
    ''' </summary>
    Public Const OUTFILE = "sysinfo.txt"

    Public SYSTEMDIR As String

    Public OSVersion As String
    Public OSPlatform As String
    Public OSBuild As String
    ''' <summary>
    ''' Has no As clause, so it is typed Object and can hold any value.
    ''' </summary>
    Public CPUInfo

    ''' <summary>
    ''' These four hold byte counts from GlobalMemoryStatusEx, so they are Long to carry memory
    ''' past 2 GB.
    ''' </summary>
    Public TotalVirtual As Long
    Public TotalPhysical As Long
    Public AvailablePhysical As Long
    Public AvailableVirtual As Long

    'system variables
    Public sMachineName As String
    Public sManufacturerName As String
    Public sSystemModel As String

    Public sSystemType As String
    Public sProductId As String
    Public sOSBuildType As String
    Public sOSBuildNumber As String

    Public sWindowsDirectory As String
    Public sRegisteredOwner As String
    Public sRegisteredOrganization As String

    Public sInstallDate As String

    Public sLogOnServer As String

    Public sPagingFileLocation As String
    Public sMinPageSize As String
    Public sMaxPageSize As String
    Public sNoOfProcessors As String
    Public sProcessorInfo As String
    Public sProcessorSpeed As String


    Public sBIOSVersion As String
    Public sBootDevice As String
    Public sTimeZone As String

    ''' <summary>
    ''' These four are text fields, separate from the Long byte counts above. Setting one does not
    ''' update its Long counterpart.
    ''' </summary>
    Public sTotalPhysical As String
    Public sAvailablePhysical As String
    Public sTotalVirtual As String
    Public sAvailableVirtual As String


    Public sDomain As String
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until code assigns or ReDims
    ''' them. Check for Nothing before reading their length.
    ''' </summary>
    Public sNetworkCards() As String
    Public sSystemUpTime As String
    Public sLocaleLanguage As String
    Public sHotFixTotal As String
    Public sHotFixDesc() As String
    Public sPrinters() As String

    ''' <summary>
    ''' An Integer count, kept apart from the String sHotFixTotal.
    ''' </summary>
    Public iHotFixes As Integer
    Public sIEVersion As String
    Public sIECipherVersion As String

    ''' <summary>
    ''' frmConfirm_Load maps 0, 2 and 8 to the Logoff, Restart and ShutDown titles. Any other value
    ''' leaves the designed title.
    ''' </summary>
    Public lAction As Long
    ''' <summary>
    ''' btnYes_Click puts this text directly before the chosen time with no separator, giving
    ''' sAction followed by, for example, "9:30:00 PM on " and the date. Any spacing must be inside
    ''' this text.
    ''' </summary>
    Public sAction As String
    Public sCurrentUser As String
    ''' <summary>
    ''' An untyped Object. btnYes_Click stores the picker's value here, then formats it with "G" and
    ''' splits it at the first space into date and time.
    ''' </summary>
    Public vScheduledTime

    ''' <summary>
    ''' Report captions. Each ends with a colon and is declared without a type clause.
    ''' </summary>
    Public Const host_name = "Host Name:"
    Public Const os_name = "OS Name:"
    Public Const os_version = "OS Version:"
    Public Const os_manufacturer = "OS Manufacturer:"
    Public Const os_configuration = "OS Configuration:"
    Public Const os_build_type = "OS Build Type:"
    Public Const registered_owner = "Registered Owner:"
    Public Const registered_organization = "Registered Organization:"
    Public Const product_id = "Product ID:"
    Public Const original_install_date = "Original Install Date:"
    Public Const system_up_time = "System Up Time:"
    Public Const system_manufacturer = "System Manufacturer:"
    Public Const system_model = "System Model:"
    Public Const system_type = "System type:"
    Public Const processors = "Processor(s):"
    Public Const bios_version = "BIOS Version:"
    Public Const windows_directory = "Windows Directory:"
    Public Const system_directory = "System Directory:"
    Public Const boot_device = "Boot Device:"
    Public Const system_locale = "System Locale:"
    Public Const input_locale = "Input Locale:"
    Public Const time_zone = "Time Zone:"
    Public Const total_physical_memory = "Total Physical Memory:"
    Public Const available_physical_memory = "Available Physical Memory:"
    Public Const available_virtual_memory = "Available Virtual Memory:"
    Public Const virtual_memory_max_size = "Virtual Memory: Max Size:"
    Public Const virtual_memory_available = "Virtual Memory: Available:"
    Public Const virtual_memory_in_use = "Virtual Memory: In Use:"
    Public Const page_file_location = "Page File Location(s):"
    Public Const domain = "Domain:"
    Public Const logon_server = "Logon Server:"
    Public Const hot_fixes = "HotFix(s):"
    Public Const network_cards = "Network Card(s):"
    Public Const number_of_drives = "Total Hard drive(s):"
    Public Const has_sound_card = "Sound card installed?:"
    Public Const installed_printers = "Printer(s):"
    Public Const screen_resolution = "Screen resolution:"
    Public Const ie_cipher_strength = "IE encryption strength:"
    Public Const ie_version = "IE version:"
    Public Const installed_cd_roms = "CDROM(s) info:"
    Public Const installed_hdds = "Hard Disk Drive(s) info:"
End Module
