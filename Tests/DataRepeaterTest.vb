Imports System.Drawing
Imports System.Windows.Forms
Imports LicenseManager
Imports Microsoft.VisualBasic.PowerPacks
Imports Xunit

''' <summary>
''' The repeater clones its item template once per data row, and the form's Handles clauses still
''' fire for the cloned buttons.
''' </summary>
Public Class DataRepeaterTest

    ''' <summary>Come i form veri: controlli del modello WithEvents, gestori con Handles.</summary>
    Private Class FormProva
        Inherits Form

        Friend WithEvents repElenco As New DataRepeater
        Friend WithEvents lblNome As New Label With {.Name = "lblNome", .Bounds = New Rectangle(5, 5, 100, 20)}
        Friend WithEvents btnApri As New Button With {.Name = "btnApri", .Bounds = New Rectangle(110, 5, 60, 20)}
        Public ReadOnly Cliccati As New List(Of Object)
        Public ReadOnly Disegnate As New List(Of DataRepeaterItem)

        Public Sub New()
            repElenco.Size = New Size(300, 200)
            ' The template size fixes every row's bounds: row i sits at y = i * 30, so row 2 is
            ' (0, 60, 250, 30).
            repElenco.ItemTemplate.Size = New Size(250, 30)
            repElenco.ItemTemplate.Controls.AddRange({lblNome, btnApri})
            ' Each cloned label shows the Name of its own row's ProductInfo.
            lblNome.DataBindings.Add("Text", "", "Name")
            Controls.Add(repElenco)
        End Sub

        Private Sub btnApri_Click(sender As Object, e As EventArgs) Handles btnApri.Click
            Cliccati.Add(sender)
        End Sub

        Private Sub repElenco_DrawItem(sender As Object, e As DataRepeaterItemEventArgs) Handles repElenco.DrawItem
            Disegnate.Add(e.DataRepeaterItem)
        End Sub
    End Class

    <Fact>
    Public Sub DataSource_CreaRigheCopiate()
        Using f As New FormProva
            ' The rows are built as soon as DataSource is set, before the form is ever shown.
            f.repElenco.DataSource = {"Uno", "Due", "Tre"}.Select(Function(n) New ProductInfo With {.Name = n}).ToList()

            Dim righe = f.repElenco.Controls.Cast(Of DataRepeaterItem).ToList()
            Assert.Equal(3, righe.Count)
            ' DrawItem fires once for each row, in row order.
            Assert.Equal(righe, f.Disegnate)
            For i = 0 To 2
                Assert.Equal(i, righe(i).ItemIndex)
                Assert.Equal(New Rectangle(0, i * 30, 250, 30), righe(i).Bounds)
                Assert.Equal({"Uno", "Due", "Tre"}(i), righe(i).Controls("lblNome").Text)
            Next

            f.Show() ' PerformClick agisce solo su un bottone visibile (CanSelect)
            Dim bottone = CType(righe(1).Controls("btnApri"), Button)
            bottone.PerformClick()
            ' The handler declared for the template's button fires for the copy in row 1. Its
            ' sender is that copy, and the copy's parent is the row item.
            Assert.Same(bottone, Assert.Single(f.Cliccati))
            Assert.Same(righe(1), bottone.Parent)
        End Using
    End Sub

End Class
