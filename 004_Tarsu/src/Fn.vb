''' <summary>
''' Shared helpers for a Windows Forms app that read the database clock, format amounts and decimal
''' strings, and check parsed input. They also filter, search and update DataTable rows, and fill
''' ComboBox controls with ElementoLista items and DataGridView controls with table data. The combo
''' helpers only work when every item in the list is an ElementoLista, which is how ComboRiempi
''' fills it. Nothing is kept between calls: each method works only on the arguments it receives.
''' </summary>
Public Class Fn

    Public Shared Function cnStr(ByVal val As Object) As String
        ' Throws NullReferenceException when val is Nothing, because ToString is called on it
        ' directly.
        Return val.ToString
    End Function

    Public Shared Function IsLong(ByVal num As String) As Boolean
        ' Long.Parse uses the current culture and throws on null, empty, non-numeric or
        ' out-of-range text; every such exception becomes False.
        Try
            Long.Parse(num)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Shared Function DataLeggi(ByVal tipo As TipoData) As String
        Dim tbl As New DataTable
        Dim data As String
        ' The time comes from the database server, not the local machine, formatted as dd/mm/yyyy
        ' hh:mm:ss.
        DB.ExecQry("SELECT DATE_FORMAT(NOW(),'%d/%m/%Y %H:%i:%s')", tbl)
        data = tbl.Rows(0)(0).ToString
        If tipo = TipoData.Breve Then
            ' The first 10 characters of that format are the date only, e.g. "05/03/2021 14:22:10"
            ' gives "05/03/2021".
            Return data.Substring(0, 10)
        ElseIf tipo = TipoData.Completa Then
            Return data
        Else
            Return Date.Now.ToString
        End If
    End Function

    Public Shared Function FormattaImporto(ByVal importo As String) As String
        If IsNumeric(importo) Then
            ' CInt rounds to a whole number and "#,0" adds the current culture's group separator,
            ' so "1500000" becomes "1.500.000 €" under an Italian culture.
            Return String.Format("{0:#,0}", CInt(importo)) & " €"
        Else
            Return importo
        End If
    End Function

    Public Shared Sub DatatableEliminaRighe(ByRef tbl As DataTable, ByVal colonna As String, ByVal valore As String)
        'Cicla per ogni riga della datatable e le ordina in un arraylist
        Dim listaIndex As New List(Of Integer)

        For Indice = 0 To tbl.Rows.Count - 1

            ' Matching ignores case; the cell is read as a string, so DBNull compares as an empty
            ' string.
            If tbl.Rows(Indice)(colonna).ToString.ToUpper = valore.ToUpper Then
                listaIndex.Add(Indice)
            End If

        Next

        'Ripercorre la Collection al contrario andando a ritroso
        For Indice = listaIndex.Count - 1 To 0 Step -1
            ' Indices were collected in ascending order, so removing from the last one keeps
            ' earlier indices valid: for matches at 1 and 3, row 3 goes first, then row 1.
            tbl.Rows.RemoveAt(listaIndex(Indice))
        Next

    End Sub

    Public Shared Function DatatableMaxColonna(ByVal tbl As DataTable, ByVal colonna As String) As String
        If tbl.Rows.Count > 0 Then
            ' Every cell in the column must parse as an Integer, otherwise Integer.Parse throws;
            ' an empty table returns "" instead.
            Dim max As Integer = Integer.Parse(tbl.Rows(0)(colonna).ToString)

            For indice = 1 To tbl.Rows.Count - 1
                If Integer.Parse(tbl.Rows(indice)(colonna).ToString) > max Then
                    max = Integer.Parse(tbl.Rows(indice)(colonna).ToString)
                End If
            Next

            Return max.ToString
        Else
            Return ""
        End If
    End Function

    Public Shared Function DatatableRicerca(ByVal tbl As DataTable, ByVal valoreRic As String, ByVal nomeCampo As String)
        For Each riga As DataRow In tbl.Rows
            ' Unlike the other row helpers here, this comparison is exact and case-sensitive.
            If riga(nomeCampo).ToString = valoreRic Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Sub DatatableAggiornaColonne(ByRef tbl As DataTable, ByVal colonna As String, ByVal valore As String, ByVal nuovacolonna As String, ByVal nuovovalore As String)

        For Indice = 0 To tbl.Rows.Count - 1

            If tbl.Rows(Indice)(colonna).ToString.ToUpper = valore.ToUpper Then
                ' Every matching row is updated, not just the first.
                tbl.Rows(Indice)(nuovacolonna) = nuovovalore
            End If

        Next

    End Sub


    Public Shared Sub EliminaRighe(ByRef tbl As DataTable, ByVal campo As String, ByVal valore As String)
        For Each riga As DataRow In tbl.Rows

        Next
    End Sub

    Public Shared Sub CopiaRiga(ByVal sorg As DataRow, ByRef dest As DataRow)
        ' NewRow gives a row with the source table's columns that is not yet in any table. The
        ' caller must add it, and ByRef is what passes the new row back.
        dest = sorg.Table.NewRow
        For i As Integer = 0 To sorg.ItemArray.Length - 1
            ' Each value is stored as its string form, so the column types must accept strings.
            dest(i) = sorg(i).ToString
        Next
    End Sub

    Public Shared Sub ComboRiempi(ByVal combo As ComboBox, ByVal tbl As DataTable, ByVal NomeItem As String, ByVal NomeValue As String, Optional ByVal primovuoto As Boolean = False, Optional ByVal svuota As Boolean = True)
        ' BeginUpdate/EndUpdate stop the combo from repainting for each added item.
        combo.BeginUpdate()
        If svuota Then
            combo.Text = ""
            combo.Items.Clear()

            'Aggiunge la riga vuota
            If primovuoto Then combo.Items.Add(New ElementoLista("", ""))
        End If

        For Each riga As DataRow In tbl.Rows
            combo.Items.Add(New ElementoLista(riga(NomeItem).ToString, riga(NomeValue).ToString))
        Next
        combo.EndUpdate()

    End Sub

    Public Shared Function ComboOttieniValore(ByVal combo As ComboBox)

        If combo.SelectedIndex >= 0 Then
            ' The cast needs the selected item to be an ElementoLista; an empty selection returns
            ' "".
            Return CType(combo.SelectedItem, ElementoLista).Valore
        Else
            Return ""
        End If
    End Function

    Public Shared Sub ComboSelezionaValore(ByVal combo As ComboBox, ByVal valore As String)
        ' The first item whose value matches is selected; if none matches, the current selection
        ' stays unchanged.
        For Each elem As ElementoLista In combo.Items
            If elem.Valore = valore Then
                combo.SelectedItem = elem
                Exit Sub
            End If
        Next
    End Sub

    Public Shared Sub ComboSelezionaTesto(ByVal combo As ComboBox, ByVal testo As String)
        For Each elem As ElementoLista In combo.Items
            If elem.Testo = testo Then
                combo.SelectedItem = elem
                Exit Sub
            End If
        Next
    End Sub

    Public Shared Function ComboTestoEsiste(ByVal combo As ComboBox) As Boolean
        ' Compares the typed text with item texts, ignoring case, to tell whether the user typed a
        ' value that is not in the list.
        Dim busstr As String = combo.Text.ToUpper
        For Each elem As ElementoLista In combo.Items
            If elem.Testo.ToUpper = busstr Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Sub GrigliaRiempi(ByVal griglia As DataGridView, ByVal tbl As DataTable)
        ' Setting the source to Nothing first forces the grid to rebind even when the same table
        ' object is passed again.
        griglia.DataSource = Nothing
        griglia.DataSource = tbl
        ' Binding selects a row by default; clearing it leaves the grid with no selection.
        For Each riga As DataGridViewRow In griglia.SelectedRows
            riga.Selected = False
        Next
    End Sub

    Public Shared Sub GrigliaRiempiDisconnesso(ByVal griglia As DataGridView, ByVal tbl As DataTable)
        'Pulisce la griglia, prepara le colonne e aggiunge le righe
        Dim i As Integer
        'Svuoto la griglia
        griglia.Rows.Clear()
        'Preparo le colonne
        For Each col As DataColumn In tbl.Columns
            ' Existing columns are kept, so repeated calls reuse them; columns from an earlier
            ' table that this table lacks stay in the grid and are left empty.
            If griglia.Columns(col.ColumnName) Is Nothing Then
                Dim newCol As DataGridViewColumn = New DataGridViewColumn
                newCol.CellTemplate = New DataGridViewTextBoxCell()
                newCol.Name = col.ColumnName
                newCol.HeaderText = col.ColumnName
                newCol.ReadOnly = True
                griglia.Columns.Add(newCol)
            End If
        Next
        'Aggiungo le righe
        For Each riga As DataRow In tbl.Rows
            ' Rows.Add returns the index of the new row, which is used to fill its cells by column
            ' name.
            i = griglia.Rows.Add()
            For Each col As DataColumn In tbl.Columns
                griglia.Rows(i).Cells(col.ColumnName).Value = riga(col.ColumnName).ToString
            Next
        Next

    End Sub

    Public Shared Function ValidaDate(ByVal data As Object) As Boolean
        Try
            ' A Nothing argument throws here and is caught below, so it also returns False.
            If data.ToString = "" Then
                Return False
            End If


            ' Date.Parse uses the current culture; any parsed year before 1850 is rejected.
            If Date.Parse(data).Year < 1850 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    Public Shared Function DataSenzaSlash(ByVal data As String) As String
        Return data.Replace("/", "")
    End Function

    Public Shared Function FormattaVirgola(ByVal str As String)

        ' Example: "7.2" becomes "7,2", then gets one zero below to give "7,20"; "5000" gives
        ' "5000,00".
        str = str.Replace(".", ",")

        'Se non contiene la virgola: esempio 5000
        If Not str.Contains(",") Then Return str & ",00"

        'Se contiene la virgola: esempio 7,2
        Dim val() As String = str.Split(",")

        ' Only the text after the first comma is checked, so "1,234,5" is returned unchanged.
        If val(1).Length = 0 Then   'Il numero finisce con la virgola: 1256,
            Return str & "00"
        End If

        If val(1).Length = 1 Then   'Il numero ha un solo decimale: 1256,8
            Return str & "0"
        End If


        Return str
    End Function


    Public Shared Function ListaRicerca(ByVal lista As List(Of String), ByVal valorecerca As String)
        For Each val As String In lista
            ' Matching ignores case.
            If valorecerca.ToUpper = val.ToUpper Then Return True
        Next
        Return False
    End Function

    Public Shared Function EsportaGrigliaHtml(ByVal grd As DataGridView, ByVal nome As String, ByVal intestazione As String) As String

        'Se non esiste creo la cartella TEMP
        If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\") Then
            ' The folder sits next to the running executable, so that location must be writable.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\")
        End If

        Dim wr As IO.StreamWriter
        ' CreateText overwrites any existing file with the same name.
        wr = IO.File.CreateText(IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\" & nome)
        Try
        wr.WriteLine("<html>")
        wr.WriteLine("<head>")
        wr.WriteLine("</head>")
        wr.WriteLine("<body>")
        wr.WriteLine("<h1 align='center'>" & intestazione & "</h1>")
        wr.WriteLine("<table style='font-size:9px;width:740px;' align='center'>")

        'Titoli
        wr.WriteLine("<tr>")
        For Each col As DataGridViewColumn In grd.Columns
            ' Only visible columns are exported, in the grid's column order, and the same test is
            ' used for the data cells so headers and cells line up.
            If col.Visible Then wr.WriteLine("<td><b>" & col.HeaderText & "</b></td>")
        Next
        wr.WriteLine("</tr>")

        'Dati
        For Each riga As DataGridViewRow In grd.Rows
            wr.WriteLine("<tr>")
            For Each col As DataGridViewColumn In grd.Columns
                If col.Visible Then
                    ' Convert.ToString turns a Nothing cell value into an empty string.
                    wr.WriteLine("<td>" & Convert.ToString(riga.Cells(col.Name).Value) & "</td>")
                End If
            Next
            wr.WriteLine("</tr>")
        Next
        wr.WriteLine("</table>")

        wr.WriteLine("</body>")
        wr.WriteLine("</html>")
        Finally
            ' Finally makes sure the file is closed even when writing fails, so it is not left
            ' locked.
            wr.Close()
        End Try
        Return IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly.Location) & "\Temp\" & nome
    End Function


    Public Shared Function RimuoviZeroIniziale(ByVal str As String) As String
        'Se il numero non è vuoto e ha 0 all'inizio allora lo rimuove
        While str.StartsWith("0")
            ' Every leading zero is removed: "0012" gives "12", and "000" gives "".
            str = str.Substring(1)
        End While

        Return str

    End Function

    Public Shared Function FileOttieniNumeroRighe(ByVal fileName As String)
        Dim reader As New IO.StreamReader(fileName)
        Dim contatore As Integer = 0
        While Not reader.EndOfStream
            ' A final line with no newline is still counted; an empty file gives 0.
            reader.ReadLine()
            contatore += 1
        End While
        reader.Close()
        Return contatore

    End Function

    Public Shared Function isDouble(ByVal valore As String) As Boolean

        Try
            ' Double.Parse uses the current culture's decimal and group separators.
            Double.Parse(valore)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function


    Public Enum TipoData
        ''' <summary>
        ''' Breve gives the date only, Completa gives date and time.
        ''' </summary>
        Breve
        Completa
    End Enum

    Public Shared Function RimuoviZeroSpazioFinale(ByVal str As String) As String
        'Rimuove gli zeri e gli spazi alla fine
        While str.EndsWith("0") Or str.EndsWith(" ")
            ' Zeros and spaces are stripped one at a time in any mix: "12,50 " gives "12,5", and
            ' "100" gives "1".
            str = str.Substring(0, str.Length - 1)
        End While

        Return str

    End Function
End Class
