''' <summary>
''' Shows the version and two link labels. On load it marks part of each label as a link and stores
''' the link's target text, then hooks the click handler for the first label. A click on either
''' label marks that link visited and passes the stored target to Process.Start. OK closes the form.
''' </summary>
Public Class About

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "v1.0.0"
        ' Characters 0 through 17 of the label text become the link, and the third argument
        ' becomes the link's LinkData.
        linklblEvtaro.Links.Add(0, 18, "www.vendor-site.example")
        ' linklblEvtaro_LinkClicked has no Handles clause, so clicks reach it through this
        ' AddHandler line.
        AddHandler linklblEvtaro.LinkClicked, AddressOf Me.linklblEvtaro_LinkClicked
        ' The link starts at character 22 and runs for 53 characters. Its mailto target already
        ' carries a subject line.
        lnklblComments.Links.Add(22, 53, "mailto:feedback@mail.example?subject=Feedback about SysInfoXP")
    End Sub

    Private Sub linklblEvtaro_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        linklblEvtaro.Links(linklblEvtaro.Links.IndexOf(e.Link)).Visited = True
        Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub lnklblComments_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblComments.LinkClicked
        lnklblComments.Links(lnklblComments.Links.IndexOf(e.Link)).Visited = True
        Process.Start(e.Link.LinkData.ToString)
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
End Class
