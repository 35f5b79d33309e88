''' <summary>
''' Checks the drive report against System.IO.DriveInfo on this machine: each drive's row in the
''' report list and its node in the tree behind toolbar button 3 must agree on drive count, type
''' name, readiness, total size and serial format. Drive letters are expected to run C, D, E, ... in
''' DriveInfo order, as Scripting.FileSystemObject.Drives assigns them. A second test checks the
''' type-name table and the rounding of bytes to megabytes.
''' </summary>
Public Class DrivesTests
    ''' <summary>
    ''' Report names for each DriveInfo type; a type missing here, such as NoRootDirectory, is
    ''' expected to show as "Unknown".
    ''' </summary>
    Private Shared ReadOnly TypeNames As New Dictionary(Of IO.DriveType, String) From { _
        {IO.DriveType.Removable, "Removable"}, {IO.DriveType.Fixed, "Fixed"}, {IO.DriveType.Network, "Network"}, _
        {IO.DriveType.CDRom, "CD-ROM"}, {IO.DriveType.Ram, "RAM Disk"}}

    <Fact>
    Public Sub TheReportTableAndTheDrivesTabShowThisMachinesDrives()
        Dim drives As IO.DriveInfo() = IO.DriveInfo.GetDrives()
        Dim f As frmMain = ShowMainForm()
        Try
            Dim report As String() = f.lbSysInfo.Items.Cast(Of String).ToArray
            Assert.Contains(" Total Hard drive(s):" & vbTab & vbTab & drives.Length & " drive(s) present", report)
            ClickToolbar(f, 3)
            Dim root As TreeNode = f.tvDrives.Nodes(0)
            Assert.Equal(drives.Length & " Drive(s) installed", root.Text)

            For i As Integer = 0 To drives.Length - 1
                Dim letter As String = ChrW(AscW("C"c) + i)
                Dim typeName As String = If(TypeNames.ContainsKey(drives(i).DriveType), TypeNames(drives(i).DriveType), "Unknown")
                ' Single fails on zero or on several matches, so each drive must have exactly one
                ' report line that starts with its letter and a tab.
                Dim row As String = report.Single(Function(l) l.StartsWith(" " & letter & ":" & vbTab))
                Dim node As TreeNode = root.Nodes(i)
                Assert.StartsWith(" " & letter & ":" & vbTab & typeName & vbTab, row)
                Assert.Equal(letter & ":\", node.Text)
                Assert.Equal("Drive Type:     " & typeName, node.Nodes(0).Text)
                ' Concatenating a Boolean gives "True" or "False", which is the text the node must
                ' show.
                Assert.Equal("Ready?:     " & drives(i).IsReady, node.Nodes(1).Text)
                ' Sizes and serials are checked only on ready drives, since DriveInfo's size and
                ' format properties can throw on a drive that is not ready.
                If drives(i).IsReady Then
                    Dim total As String = BytesToMegabytes(drives(i).TotalSize) & " MB"
                    Assert.Contains(vbTab & total & vbTab, row)
                    Assert.Equal("Total Space:     " & total, node.Nodes(4).Text)
                    ' The serial number is shown as two groups of four hex digits.
                    Assert.Matches("\t[0-9A-F]{4}-[0-9A-F]{4}$", row)
                    Assert.Matches("^Serial Number:     [0-9A-F]{4}-[0-9A-F]{4}$", node.Nodes(7).Text)
                End If
            Next
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DriveTypeNamesAndMegabytes()
        ' Anonymous objects carrying a DriveType member are passed in; codes 0 and 6 lie outside 1
        ' to 5 and so must give "Unknown".
        Dim names As String() = Enumerable.Range(0, 7).Select(Function(t) ShowDriveType(New With {.DriveType = t})).ToArray
        Assert.Equal(New String() {"Unknown", "Removable", "Fixed", "Network", "CD-ROM", "RAM Disk", "Unknown"}, names)
        ' Bytes become megabytes rounded to two decimals.
        Assert.Equal(4768.37, BytesToMegabytes(5000000000.0))
        Assert.Equal(1.0, BytesToMegabytes(1048576))
        ' 5243 / 1048576 is about 0.0050001, just over half a hundredth, so it rounds up to 0.01;
        ' likewise 5000000000 / 1048576 is about 4768.3717, giving 4768.37.
        Assert.Equal(0.01, BytesToMegabytes(5243))
    End Sub
End Class
