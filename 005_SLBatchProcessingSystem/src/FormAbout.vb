''' <summary>
''' Closes itself when its own surface is clicked, and opens the support link's web address through
''' Process.Start when the link is clicked.
''' </summary>
Public Class FormAbout




    Private Sub FormAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

    Private Sub LinkSupport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSupport.LinkClicked
        System.Diagnostics.Process.Start("www.2345.com/?PARTNER_ID_PLACEHOLDER")
    End Sub
End Class
