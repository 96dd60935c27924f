' Declares the fields and disposal logic for a form derived from TarsuForm. It holds the form's
' controls, a background worker, context menus and a TarsuEsplora instance created with the form.
' It also holds two text constants for "present" flags. The constructor runs InitializeComponent,
' which must fill these control fields before they are used.
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEsploraTarsu
    Inherits TarsuForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose; from a finalizer disposing is
            ' False and they are skipped, and a Nothing container is skipped too.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even when releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents bckRicercaFabbricati As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkRimuoviDoppioni As System.Windows.Forms.CheckBox
    Friend WithEvents ctxMenuFabbricatiSoggetti As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsitmApriRicercaIncrociataGepra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctxMenuSoggetti As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsitmSoggettiApriRicercaIncrociataGepra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnSvuotaFiltriFabbricati As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnSvuotaFiltriSoggetti As System.Windows.Forms.Button
    Friend WithEvents chkFiltroSupCatastaleVuota As System.Windows.Forms.CheckBox
    Friend WithEvents ctxMenuSoggettiCointestatari As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsitmSoggettiCointestatariApriRicercaIncrociataGepra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbFiltroIncrociaDocfa As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents tsitmInviaCruscottoAccertamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsitmSoggettiCruscottoAccertamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsitmSoggettiCointestatariCruscottoAccertamento As System.Windows.Forms.ToolStripMenuItem


    ''' <summary>
    ''' Created by the field initializer before InitializeComponent runs, so it already exists while
    ''' controls are built.
    ''' </summary>
    Private mgrEsplora As New TarsuEsplora


    ''' <summary>
    ''' Both constants hold "S" but are separate, so changing one leaves the other unchanged.
    ''' </summary>
    Private Const TESTO_DOCFA_PRESENTE As String = "S"
    Private Const TESTO_PLANIMETRIA_PRESENTE As String = "S"

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
