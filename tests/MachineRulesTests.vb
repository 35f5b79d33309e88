''' <summary>
''' Checks the values that Machine and the program's shared routines derive from the registry
''' written by Prepare and from /proc: processors, hotfixes, disks and CDs, the time zone's display
''' name, uptime, page-file parsing, the NT check and total memory. The constructor calls Prepare so
''' that every test reads that registry, and Prepare does its work only once per run. The uptime
''' test briefly sets GETTICKCOUNT_ADD_SECONDS and clears it again so that later tests see the real
''' uptime.
''' </summary>
Public Class MachineRulesTests
    Public Sub New()
        Prepare()
    End Sub

    <Fact>
    Public Sub ListsOfProcessorsHotfixesDisksAndCdroms()
        Dim m As New Machine
        Assert.Equal(New String() {"x86 Family 6 GenuineIntel 2400 MHz", "x86 Family 6 GenuineIntel 2400 MHz"}, m.Processors)
        ' One entry from every section, each section appended after the ones before it.
        Dim fixes As String() = m.HotFixes.Select(Function(s) s.ToLower).ToArray
        ' 32 is the 2 named hotfixes plus 24 numbered ones under HotFix, plus 6 under Updates;
        ' entries are lowercased so the matches ignore case.
        Assert.Equal(32, fixes.Length)
        For Each fix As String In New String() {"kb100001 - hotfix one", "kb100002 - hotfix two", "s100003 - framework fix three", _
                "s100004 - framework fix four", "q100005 - data fix five", "wm100006 - player fix six", _
                "kb100007 - xp fix seven", "kb100008 - xp fix eight"}
            Assert.Contains(fix, fixes)
        Next
        ' IDE disks come before SCSI ones; other classes are left out.
        Assert.Equal(New String() {"Test Disk", "Test SCSI Disk"}, m.HDDs)
        Assert.Equal(New String() {"Test CD"}, m.CDROMs)
    End Sub

    <Fact>
    Public Sub TimeZoneUpTimeAndPageFile()
        Dim m As New Machine
        ' The standard name, "Tokyo Standard Time", names the Time Zones key.
        Assert.Equal("(GMT+09:00) Osaka, Sapporo, Tokyo", m.TimeZone)

        Dim up As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(m.SystemUpTime, _
            "^(\d+) Days, (\d+) Hours, (\d+) Minutes, (\d+) Seconds\.$")
        Assert.True(up.Success, m.SystemUpTime)
        ' Groups 1 to 4 are days, hours, minutes and seconds; keeping hours, minutes and seconds
        ' in range proves the text is a true breakdown and not raw totals.
        Dim parts As Integer() = Enumerable.Range(1, 4).Select(Function(i) CInt(up.Groups(i).Value)).ToArray
        Assert.InRange(parts(1), 0, 23)
        Assert.InRange(parts(2), 0, 59)
        Assert.InRange(parts(3), 0, 59)
        Dim seconds As Double = Double.Parse(IO.File.ReadAllText("/proc/uptime").Split(" "c)(0), Globalization.CultureInfo.InvariantCulture)
        ' Recombined into seconds, for example 1 day 2 h 3 min 4 s gives ((1*24+2)*60+3)*60+4 =
        ' 93784, which must lie within two seconds of the first field of /proc/uptime.
        Assert.InRange(((parts(0) * 24 + parts(1)) * 60 + parts(2)) * 60 + parts(3), seconds - 2, seconds + 2)
        ' A machine up for 30 days more, past the 24.8 days that a signed tick count holds.
        Environment.SetEnvironmentVariable("GETTICKCOUNT_ADD_SECONDS", CStr(30 * 86400))
        Try
            ' With 30 days added, the day count must be 30 plus the whole days already up, since
            ' Int floors seconds / 86400.
            Assert.StartsWith(CStr(30 + Int(seconds / 86400)) & " Days, ", m.SystemUpTime)
        Finally
            ' Cleared in Finally so that later tests see the real uptime again.
            Environment.SetEnvironmentVariable("GETTICKCOUNT_ADD_SECONDS", Nothing)
        End Try

        Dim sPage As String = "D:\pagefile.sys 1024 2048"
        ' The REG_MULTI_SZ entry is expected to split so that sPage keeps the path with its
        ' trailing space and the two sizes land in sMinPageSize and sMaxPageSize.
        FindMinMaxPageSize(sPage)
        Assert.Equal("D:\pagefile.sys ", sPage)
        Assert.Equal("1024", sMinPageSize)
        Assert.Equal("2048", sMaxPageSize)
    End Sub

    <Fact>
    Public Sub AnNTFamilySystemIsNTForTheShutDownPrivilege()
        ' IsWinNT is checked only after GetOSInfo has run on the prepared registry.
        GetOSInfo()
        Assert.True(IsWinNT())
    End Sub

    <Fact>
    Public Sub TotalMemoryIsRoundedToMultiplesOf128MB()
        GetMemInfo()
        Dim meminfo As String = IO.File.ReadAllLines("/proc/meminfo").First(Function(l) l.StartsWith("MemTotal:"))
        ' /proc/meminfo counts kB, so kB * 1024 / 1048576 is MB; for example 8000000 kB is 7812.5
        ' MB, and the nearest multiple of 128 within 64 of that is 7808.
        Dim exact As Double = CDbl(meminfo.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)(1)) * 1024 / 1048576
        Dim total As Integer = CInt(sTotalPhysical.Replace(" MB", ""))
        Assert.Equal(0, total Mod 128)
        Assert.InRange(total, exact - 64, exact + 64)
        Assert.Matches("^\d+ MB$", sAvailablePhysical)
    End Sub
End Class
