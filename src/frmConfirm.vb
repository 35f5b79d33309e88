Public Class frmConfirm
    Inherits System.Windows.Forms.Form

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        'Close the dialog.
        Close()
    End Sub

    Private Sub chkImmediate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImmediate.CheckedChanged
        ' This also runs inside InitializeComponent when Checked is set to True there, so the
        ' picker starts out disabled.
        If chkImmediate.Checked = True Then
            DateTimePicker1.Enabled = False
        Else
            DateTimePicker1.Enabled = True
        End If
    End Sub

    Private Sub frmConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Any value other than 0, 2 or 8 keeps the designer title "Confirm".
        Select Case lAction
            Case 0
                Me.Text = "Confirm Logoff"
            Case 2
                Me.Text = "Confirm Restart"
            Case 8
                Me.Text = "Confirm ShutDown"
        End Select

        'Set the Mindate in calendar class so you can't select before today.
        DateTimePicker1.MinDate = Now
        DateTimePicker1.Format = DateTimePickerFormat.Custom
        DateTimePicker1.CustomFormat = "MM/dd/yyyy hh:mm:ss:tt "

        'Set the value to current date and time, ie. now, when form first loads.
        DateTimePicker1.Value = Now
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        ' With Now? checked, the picker still holds the time set at load, so that time is what
        ' gets scheduled.
        vScheduledTime = DateTimePicker1.Value
        frmMain.DefInstance.EnableTimer(True)

        'Display the scheduled date and time in statusbar.
        Dim sChosenDate As String
        Dim sChosenTime As String
        Dim iIndex As Integer

        ' The Object is formatted as the current culture's date and time text, with the time even
        ' at midnight, and the first space splits the two. For example, "9:30:00 PM" becomes the
        ' time part.
        iIndex = InStr(Format(vScheduledTime, "G"), " ")

        sChosenDate = Mid(Format(vScheduledTime, "G"), 1, iIndex - 1)
        sChosenTime = Mid(Format(vScheduledTime, "G"), iIndex + 1)

        frmMain.DefInstance.SetStatusBarText(sAction & sChosenTime & " on " & sChosenDate)
        ' Yes tells a caller using ShowDialog that the action was confirmed.
        DialogResult = DialogResult.Yes
        Close()
    End Sub
End Class
