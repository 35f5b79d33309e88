Module HardDisk
    ''' <summary>
    ''' TabStop and NewLine are module-level and get their values only inside
    ''' GenerateDriveInformation, so they stay empty until that function has run.
    ''' </summary>
    Dim TabStop, NewLine
    ''' <summary>
    ''' These values are matched against the DriveType property of Scripting.FileSystemObject drive
    ''' objects.
    ''' </summary>
    Public Const DriveTypeRemovable = 1
    Public Const DriveTypeFixed = 2
    Public Const DriveTypeNetwork = 3
    Public Const DriveTypeCDROM = 4
    Public Const DriveTypeRAMDisk = 5

    ''' <summary>
    ''' Drive is late-bound, and any DriveType outside 1 to 5 falls through to "Unknown".
    ''' </summary>
    Function ShowDriveType(ByVal Drive) As String
        Select Case Drive.DriveType
            Case DriveTypeRemovable
                ShowDriveType = "Removable"
            Case DriveTypeFixed
                ShowDriveType = "Fixed"
            Case DriveTypeNetwork
                ShowDriveType = "Network"
            Case DriveTypeCDROM
                ShowDriveType = "CD-ROM"
            Case DriveTypeRAMDisk
                ShowDriveType = "RAM Disk"
            Case Else
                ShowDriveType = "Unknown"
        End Select
    End Function
    ''' <summary>
    ''' Writes a text table of drives to frmMain through write_status, one call per line: a count, a
    ''' rule, two title lines, a row per drive and a closing rule. Returns False only when the
    ''' FileSystemObject cannot be created; after that, On Error Resume Next skips failing
    ''' statements and the result is True.
    ''' </summary>
    Function GenerateDriveInformation() As Boolean
        Dim fs, d, dc, s
        Dim fla As String

        On Error Resume Next

        fs = CreateObject("Scripting.FileSystemObject")
        If Err.Number <> 0 Then
            GenerateDriveInformation = False
            Exit Function
        End If

        TabStop = Chr(9)
        NewLine = Chr(10) ' newline

        dc = fs.Drives
        s = " Total Hard drive(s):" & vbTab & vbTab & dc.Count
        s = s & " drive(s) present"
        frmMain.DefInstance.write_status(s)
        s = " " & New String("-", 130)
        frmMain.DefInstance.write_status(s)
        s = " "
        Dim sTab As String = New String(TabStop, 1)
        Dim sTab2 As String = New String(TabStop, 2)
        Dim sTab3 As String = New String(TabStop, 3)
        ' The two title lines stack, so each word here sits above its matching word on the next
        ' line, such as Drive over Path.
        s = s & sTab & "Drive" & sTab3 & "Drive" & sTab2 & "File" & vbTab & vbTab & "Total" & vbTab & vbTab & "Free" & vbTab & vbTab & "Available" & vbTab & "Serial"
        frmMain.DefInstance.write_status(s)

        s = " "
        s &= "Path" & sTab & "Type" & TabStop & TabStop & "Ready?" & TabStop & "Name" & sTab2 & "System" & TabStop & TabStop & "Space" & vbTab & TabStop & "Space" & vbTab & TabStop & "Space" & vbTab & vbTab & "Number"
        frmMain.DefInstance.write_status(s)

        s = " " & New String("-", 130)
        frmMain.DefInstance.write_status(s)

        Dim sFullDrive As String

        For Each d In dc
            s = " "
            s = s & d.Path
            fla = ShowDriveType(d)
            s = s & TabStop & fla
            ' Only "Removable" has 9 or more characters, so it gets one tab and every shorter
            ' label gets two, keeping the Ready column aligned.
            If Len(fla) < 9 Then
                s = s & TabStop & TabStop & d.IsReady
            Else
                s = s & TabStop & d.IsReady
            End If
            ' A drive that is not ready gets only its path, type and ready flag in its row.
            If d.IsReady Then
                ' Network drives show their share name instead of a volume label.
                If d.DriveType = DriveTypeNetwork Then
                    s = s & TabStop & d.ShareName
                Else
                    s = s & TabStop & d.VolumeName
                End If
                ' A volume label of 8 or more characters gets one tab before the file system and a
                ' shorter one gets two.
                If Len(d.VolumeName) >= 8 Then
                    s = s & sTab & d.FileSystem
                Else
                    s = s & sTab2 & d.FileSystem
                End If

                '********* LENGTHS
                sFullDrive = CStr(BytesToMegabytes(d.TotalSize)) & " MB"
                ' Each size text's length picks the gap before the next column; for example, "512
                ' MB" has 6 characters and gets two tabs, while "476837.16 MB" has 12 and gets
                ' one.
                s = s & sTab2 & sFullDrive
                If Len(sFullDrive) < 9 Then
                    s = s & sTab2 & BytesToMegabytes(d.FreeSpace) & " MB"
                Else
                    s = s & sTab & BytesToMegabytes(d.FreeSpace) & " MB"
                End If
                sFullDrive = CStr(BytesToMegabytes(d.FreeSpace)) & " MB"
                If Len(sFullDrive) < 9 Then
                    s = s & sTab2 & BytesToMegabytes(d.AvailableSpace) & " MB"
                Else
                    s = s & sTab & BytesToMegabytes(d.AvailableSpace) & " MB"
                End If
                ' The available-space text is kept only to size the gap before the serial, which
                ' uses a limit of 8 rather than 9.
                sFullDrive = CStr(BytesToMegabytes(d.AvailableSpace)) & " MB"

                fla = Hex(d.SerialNumber)
                ' Hex drops leading zeros, so a shorter serial is padded to 8 digits before
                ' splitting, e.g. 1A2B3C4 becomes 01A2-B3C4.
                If Len(fla) < 8 Then fla = StrDup(8 - Len(fla), "0") & fla
                fla = Mid(fla, 1, 4) & "-" & Mid(fla, 5)

                If Len(sFullDrive) < 8 Then
                    s = s & sTab2 & fla
                Else
                    s = s & sTab & fla
                End If

            End If
            frmMain.DefInstance.write_status(s)
        Next
        s = " " & New String("-", 130)
        frmMain.DefInstance.write_status(s)

        ' Releases the FileSystemObject before reporting success.
        fs = Nothing
        On Error GoTo 0
        GenerateDriveInformation = True
    End Function

    ''' <summary>
    ''' Divides by 1024 twice and rounds to two decimals by formatting and converting back, e.g.
    ''' 5,000,000 bytes gives 4.768..., then "4.77", then 4.77.
    ''' </summary>
    Function BytesToMegabytes(ByVal Bytes As Double) As Double
        On Error Resume Next
        Dim mb As Double
        '(BYTES / 1024) / 1024 = KBytes / 1024 = MBytes

        mb = (((Bytes / 1024) / 1024))

        BytesToMegabytes = CDbl(Format(mb, "###,###,##0.00"))
    End Function
End Module
