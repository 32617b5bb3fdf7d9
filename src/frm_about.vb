Public Class frm_about

    Private Sub frm_about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' this program's assembly: My.Application.Info describes the host's when a host program loads it
        Dim info As New ApplicationServices.AssemblyInfo(GetType(frm_about).Assembly)
        Me.Text = "About " & info.Title
        lbl_title.Text = info.Title & vbCrLf & "Version " & info.Version.ToString
    End Sub
End Class
