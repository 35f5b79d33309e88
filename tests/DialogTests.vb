' The tests share frmMain.DefInstance and the Defines module, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests set the shared lAction or sAction before creating a form, because the title and status
''' text they assert are taken from those values.
''' </summary>
Public Class DialogTests

    <Theory>
    <InlineData(0, "Confirm Logoff")>
    <InlineData(2, "Confirm Restart")>
    <InlineData(8, "Confirm ShutDown")>
    <InlineData(1, "Confirm")>
    Public Sub ConfirmTitlesItselfFromTheAction(ByVal action As Long, ByVal title As String)
        ' Codes 0, 2 and 8 each expect a title of their own, and any other code, such as 1,
        ' expects the plain "Confirm".
        lAction = action
        Using f As New frmConfirm
            f.Show()
            Assert.Equal(title, f.Text)
            Assert.False(f.DateTimePicker1.Enabled)
            f.chkImmediate.Checked = False
            Assert.True(f.DateTimePicker1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub YesAtMidnightPutsItsTimeAndDateInTheStatusBar()
        Dim f As frmMain = ShowMainForm()
        Try
            sAction = " The computer TESTPC will restart at "
            ' Today.AddDays(1) is 00:00 at the start of tomorrow; the expected text joins its long
            ' time ("T") and short date ("d") in the current culture.
            Dim midnight As Date = Today.AddDays(1)
            Using confirm As New frmConfirm
                confirm.Show()
                confirm.chkImmediate.Checked = False
                confirm.DateTimePicker1.Value = midnight
                confirm.btnYes.PerformClick()
            End Using
            Assert.Equal(sAction & midnight.ToString("T") & " on " & midnight.ToString("d"), f.sbStatusBar.Text)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Using f As New About
            f.Show()
            Assert.Equal("v1.0.0", f.lblVersion.Text)
        End Using
    End Sub
End Class
