''' <summary>
''' Fills its labels from RisorseGlobali on load, with release and version joined by a dot in one
''' label and the build number in another, and closes on btnChiudi.
''' </summary>
Public Class frmInfoVersione

    Private Sub frmInfoVersione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblVersione.Text = RisorseGlobali.RELEASE & "." & RisorseGlobali.VERSIONE
        lblBuild.Text = RisorseGlobali.BUILD.ToString

    End Sub

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        Me.Close()

    End Sub

End Class
