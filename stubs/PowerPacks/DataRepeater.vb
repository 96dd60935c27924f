' Stand-in per il DataRepeater di Microsoft.VisualBasic.PowerPacks, che qui non si può avere.
' Contiene solo i membri usati da frmConfigureConnection e frmConfigureLink (LicenseManager).
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Ripete l'ItemTemplate: una DataRepeaterItem per ogni elemento di DataSource, impilate in verticale.
''' </summary>
Public Class DataRepeater
    Inherits Panel

    Private Shared ReadOnly ProprietaCopiate As String() = {"AutoSize", "Font", "ForeColor", "BackColor", "Text", "Enabled", "ReadOnly", "Multiline", "TextAlign", "BorderStyle", "BackgroundImage", "BackgroundImageLayout", "SizeMode", "Image", "ImageAlign", "FlatStyle", "UseVisualStyleBackColor", "TabIndex", "Anchor", "Bounds"}

    Private _DataSource As Object

    Public Event DrawItem(sender As Object, e As DataRepeaterItemEventArgs)

    Public Property AllowUserToAddItems As Boolean
    Public Property AllowUserToDeleteItems As Boolean
    Public Property ItemHeaderVisible As Boolean
    Public ReadOnly Property ItemTemplate As New DataRepeaterItem

    Public Sub New()
        Me.AutoScroll = True
    End Sub

    ''' <summary>
    ''' Una lista: assegnarla ricrea tutte le righe.
    ''' </summary>
    Public Property DataSource As Object
        Get
            Return _DataSource
        End Get
        Set(value As Object)
            _DataSource = value
            CreaRighe()
        End Set
    End Property

    Private Sub CreaRighe()
        Me.SuspendLayout()
        For Each vecchia As Control In Me.Controls.Cast(Of Control).ToList()
            Me.Controls.Remove(vecchia)
            vecchia.Dispose()
        Next
        Dim indice As Integer = 0
        If _DataSource IsNot Nothing Then
            For Each elemento As Object In CType(_DataSource, IEnumerable)
                Dim riga As New DataRepeaterItem
                riga.ItemIndex = indice
                riga.Bounds = New Rectangle(0, indice * ItemTemplate.Height, ItemTemplate.Width, ItemTemplate.Height)
                riga.BackColor = ItemTemplate.BackColor
                For Each modello As Control In ItemTemplate.Controls
                    riga.Controls.Add(CopiaControllo(modello, elemento))
                Next
                Me.Controls.Add(riga)
                RaiseEvent DrawItem(Me, New DataRepeaterItemEventArgs(riga))
                indice += 1
            Next
        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Copia del controllo del modello: stesso tipo, nome, posizione e aspetto, i suoi binding letti
    ''' dall'elemento della riga e gli stessi gestori di eventi.
    ''' </summary>
    Private Function CopiaControllo(modello As Control, elemento As Object) As Control
        Dim copia As Control = Activator.CreateInstance(modello.GetType())
        copia.Name = modello.Name
        For Each nome As String In ProprietaCopiate
            Dim p As PropertyInfo = modello.GetType().GetProperty(nome)
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(copia, p.GetValue(modello, Nothing), Nothing)
        Next
        For Each b As Binding In modello.DataBindings
            Dim valore As Object = CallByName(elemento, b.BindingMemberInfo.BindingField, CallType.Get)
            CallByName(copia, b.PropertyName, CallType.Let, valore)
        Next
        For Each evento As EventInfo In modello.GetType().GetEvents()
            If evento.EventHandlerType Is GetType(EventHandler) Then
                Dim gestori As [Delegate] = GestoriEvento(modello, evento)
                If gestori IsNot Nothing Then evento.AddEventHandler(copia, gestori)
            End If
        Next
        Return copia
    End Function

    ''' <summary>
    ''' I gestori collegati a un evento del controllo (anche con Handles): la chiave dell'evento nella
    ''' lista Events del componente si trova cercando un gestore segnaposto aggiunto per l'occasione.
    ''' </summary>
    Private Shared Function GestoriEvento(controllo As Control, evento As EventInfo) As [Delegate]
        Dim marcatore As EventHandler = AddressOf Segnaposto
        Dim lista As EventHandlerList = GetType(Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(controllo, Nothing)
        Dim risultato As [Delegate] = Nothing
        evento.AddEventHandler(controllo, marcatore)
        Dim tipo As Type = controllo.GetType()
        While tipo IsNot Nothing AndAlso risultato Is Nothing
            For Each campo As FieldInfo In tipo.GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
                If campo.FieldType Is GetType(Object) Then
                    Dim d As [Delegate] = lista(campo.GetValue(Nothing))
                    If d IsNot Nothing AndAlso d.GetInvocationList().Contains(marcatore) Then
                        risultato = [Delegate].Remove(d, marcatore)
                        Exit For
                    End If
                End If
            Next
            tipo = tipo.BaseType
        End While
        evento.RemoveEventHandler(controllo, marcatore)
        Return risultato
    End Function

    Private Shared Sub Segnaposto(sender As Object, e As EventArgs)
    End Sub

End Class

''' <summary>
''' Una riga del DataRepeater; ItemIndex è la posizione del suo elemento in DataSource.
''' </summary>
Public Class DataRepeaterItem
    Inherits Panel

    Public Property ItemIndex As Integer

End Class

Public Class DataRepeaterItemEventArgs
    Inherits EventArgs

    Public ReadOnly Property DataRepeaterItem As DataRepeaterItem

    Public Sub New(item As DataRepeaterItem)
        DataRepeaterItem = item
    End Sub

End Class
