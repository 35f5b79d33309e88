' Stand-in for the Windows COM object Scripting.FileSystemObject, which CreateObject makes from
' this assembly (Scripting.dll beside the program). It holds only what the program uses: Drives,
' and each drive's letter, path, type, readiness, names, file system, sizes and serial number,
' computed from this machine's drives through System.IO.DriveInfo.
Namespace Scripting

    Public Class FileSystemObject
        ''' <summary>This machine's drives, lettered C, D, E, ... in the order DriveInfo gives.</summary>
        Public ReadOnly Property Drives() As List(Of Drive)
            Get
                Dim all As New List(Of Drive)
                For Each info As IO.DriveInfo In IO.DriveInfo.GetDrives()
                    all.Add(New Drive(info, ChrW(AscW("C"c) + all.Count)))
                Next
                Return all
            End Get
        End Property
    End Class

    Public Class Drive
        Private ReadOnly mInfo As IO.DriveInfo
        Private ReadOnly mLetter As String

        Friend Sub New(ByVal info As IO.DriveInfo, ByVal letter As String)
            mInfo = info
            mLetter = letter
        End Sub

        Public ReadOnly Property DriveLetter() As String
            Get
                Return mLetter
            End Get
        End Property

        Public ReadOnly Property Path() As String
            Get
                Return mLetter & ":"
            End Get
        End Property

        ''' <summary>1 removable, 2 fixed, 3 network, 4 CD-ROM, 5 RAM disk, 0 unknown.</summary>
        Public ReadOnly Property DriveType() As Integer
            Get
                Select Case mInfo.DriveType
                    Case IO.DriveType.Removable : Return 1
                    Case IO.DriveType.Fixed : Return 2
                    Case IO.DriveType.Network : Return 3
                    Case IO.DriveType.CDRom : Return 4
                    Case IO.DriveType.Ram : Return 5
                    Case Else : Return 0
                End Select
            End Get
        End Property

        Public ReadOnly Property IsReady() As Boolean
            Get
                Return mInfo.IsReady
            End Get
        End Property

        ''' <summary>The mount point stands for the volume label.</summary>
        Public ReadOnly Property VolumeName() As String
            Get
                Return mInfo.Name
            End Get
        End Property

        Public ReadOnly Property ShareName() As String
            Get
                If DriveType = 3 Then Return mInfo.Name
                Return ""
            End Get
        End Property

        Public ReadOnly Property FileSystem() As String
            Get
                Return mInfo.DriveFormat
            End Get
        End Property

        Public ReadOnly Property TotalSize() As Long
            Get
                Return mInfo.TotalSize
            End Get
        End Property

        Public ReadOnly Property FreeSpace() As Long
            Get
                Return mInfo.TotalFreeSpace
            End Get
        End Property

        Public ReadOnly Property AvailableSpace() As Long
            Get
                Return mInfo.AvailableFreeSpace
            End Get
        End Property

        ''' <summary>
        ''' Linux has no volume serial, so this is a 32-bit FNV-1a hash of the mount point and file
        ''' system.
        ''' </summary>
        Public ReadOnly Property SerialNumber() As Integer
            Get
                Dim hash As UInteger = 2166136261UI
                For Each c As Char In mInfo.Name & mInfo.DriveFormat
                    hash = CUInt((CULng(hash Xor AscW(c)) * 16777619UL) And &HFFFFFFFFUL)
                Next
                Return BitConverter.ToInt32(BitConverter.GetBytes(hash), 0)
            End Get
        End Property
    End Class
End Namespace
