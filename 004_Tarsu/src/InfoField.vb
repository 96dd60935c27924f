''' <summary>
''' Describes one field of an imported record and turns its raw text into a database-ready value
''' through the DB formatting helpers. There are three entry points, and they share the same
''' TipoDato switch. OttieniValoreDB cuts a fixed-width slice out of a line,
''' OttieniValorePosizionaleDB picks a separator-delimited column, and FormattaValoreDB formats a
''' value the caller has already extracted. The constructor sets every property, and the methods
''' only read them. Date types are rearranged into dd/MM/yyyy text, and implied-decimal numeric
''' types get a decimal point inserted before the last one, two or three digits.
''' </summary>
Public Class InfoField

    Public Enum Tipo
        Numerico
        Alfanumerico
        AlfanumericoRimuoviZeroSpazioFinale
        AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
        Data
        DataGGMMAAAA
        DataGGMMAA
        NumericoIIIIIIIDD  '10000
        NumericoIIIIIIIDDD    '12300
        NumericoIIIIIIID   '1230
        DataAAMMGG
        DataAAAAMMGG
    End Enum

    Public Property Nome As String

    Public Property NomeDatabase As String

    ''' <summary>
    ''' Read only by OttieniValoreDB as the slice length; the positional and formatting paths ignore
    ''' it.
    ''' </summary>
    Public Property Lunghezza As Integer

    ''' <summary>
    ''' Zero-based character position for fixed-width lines, or zero-based column index in
    ''' OttieniValorePosizionaleDB, where the repetition offset is added to it.
    ''' </summary>
    Public Property InizioCampo As Integer

    Public Property RimuoviZeroIniziali As Boolean

    ''' <summary>
    ''' Applied only in OttieniValorePosizionaleDB; OttieniValoreDB always trims its slice, whatever
    ''' this flag says.
    ''' </summary>
    Public Property EseguiTrim As Boolean

    Public Property TipoDato As Tipo

    ''' <summary>
    ''' Raw column values that count as empty in OttieniValorePosizionaleDB; they are matched
    ''' exactly, after trimming and before SostituisciCoppie is applied.
    ''' </summary>
    Public Property VuotoSeValori As String()

    Public Property InizioCampiRipetuti As Boolean

    Public Property NumeroCampiRipetuti As Integer

    Public Property NumeroRipetizioni As Integer

    ''' <summary>
    ''' Flat array of search and replacement strings read two at a time, so index i is replaced by
    ''' index i+1 and an even count is expected.
    ''' </summary>
    Public Property SostituisciCoppie As String()

    ''' <summary>
    ''' Se true significa che bisogna restituire il campo nella riga senza applicare l'offset.
    ''' Usato per importazioni con più tari diverse con offset differenti.
    ''' Es: Utilizzato per campo inizio testata su archivio cinet. Possono esserci parametri ad offset diversi di diversi spazi.
    ''' </summary>
    Public Property IgnoraOffset As Boolean

    ''' <summary>
    ''' Slices the field out of a fixed-width line, then formats it by TipoDato; confronto picks
    ''' DB.fDateCmp instead of DB.fDate for the date types that check it, and other types ignore it.
    ''' </summary>
    Public Function OttieniValoreDB(ByVal str As String,
                                    Optional ByVal confronto As Boolean = False,
                                    Optional offset As Integer = 0) As String
        ' With the constructor default of True, any offset passed in is dropped unless the field
        ' was built with pIgnoraOffset set to False.
        If IgnoraOffset Then
            offset = 0
        End If

        ' The line must be at least offset + InizioCampo + Lunghezza characters long, otherwise
        ' Substring throws; the trim runs before any type-specific handling.
        Dim val As String = str.Substring(offset + Me.InizioCampo, Me.Lunghezza).Trim

        Select Case TipoDato
            ' The three alphanumeric types share one branch; the extra steps run only for the
            ' matching type, and RimuoviZeroIniziali applies to all three.
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    val = Fn.RimuoviZeroSpazioFinale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    ' A single Replace can leave double spaces behind, so it repeats until none
                    ' remain; for example, four spaces become two, then one.
                    While val.Contains("  ")
                        val = val.Replace("  ", " ")
                    End While
                End If
                Return DB.fStr(val)
            Case Tipo.Data
                Return DB.fDate(val)
            Case Tipo.DataAAMMGG
                ' An all-zero date becomes empty before formatting. Otherwise, for example,
                ' "240315" gives MM "03", gg "15", AA "2024" and so "15/03/2024"; the century is
                ' always taken as 20.
                If val = "000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lgg As String = val.Substring(4, 2)
                    Dim lAA As String = "20" & val.Substring(0, 2)

                    val = lgg & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.DataGGMMAAAA
                If val = "00000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lGG As String = val.Substring(0, 2)
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lAA As String = val.Substring(4, 4)
                    ' A zero day or month is forced to 01, so "00052023" becomes "01/05/2023"
                    ' rather than an invalid date.
                    If lGG = "00" Then
                        lGG = "01"
                    End If
                    If lMM = "00" Then
                        lMM = "01"
                    End If

                    val = lGG & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.DataGGMMAA
                If val = "000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lGG As String = val.Substring(0, 2)
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lAA As String = "20" & val.Substring(4, 2)
                    If lGG = "00" Then
                        lGG = "01"
                    End If
                    If lMM = "00" Then
                        lMM = "01"
                    End If

                    val = lGG & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.Numerico
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                ' A non-empty value that fails the Fn.IsLong check is blanked; the check runs
                ' before commas are turned into dots.
                If Not Fn.IsLong(val) And val <> "" Then
                    val = ""
                End If
                val = val.Replace(",", ".")
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIID
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    ' The last digit becomes the decimal part, so "1230" gives "123.0".
                    val = val.Substring(0, val.Length - 1) & "." & val.Substring(val.Length - 1, 1)
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIIDD
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    ' The padding guarantees at least three digits before the split. For example,
                    ' "5" becomes "005" and then "0.05"; an empty value stays empty.
                    val = val.PadLeft(3, "0"c)
                    val = val.Substring(0, val.Length - 2) & "." & val.Substring(val.Length - 2, 2)
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIIDDD
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    ' Padding to four digits keeps at least one integer digit. For example, "7"
                    ' becomes "0007" and then "0.007", and "12345" becomes "12.345".
                    val = val.PadLeft(4, "0"c)
                    val = val.Substring(0, val.Length - 3) & "." & val.Substring(val.Length - 3, 3)
                End If
                Return DB.fNum(val)
            ' Types with no branch here, DataAAAAMMGG among them, reach this case and throw
            ' NotImplementedException.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Formats a value the caller has already extracted, so there is no slicing, offset or general
    ''' trim. It covers DataAAAAMMGG but not NumericoIIIIIIIDDD, which throws here.
    ''' </summary>
    Public Function FormattaValoreDB(ByVal valore As String,
                                     Optional ByVal confronto As Boolean = False,
                                     Optional carPrefisso As String = "",
                                     Optional carPostFisso As String = "") As String

        Dim val As String = valore

        Select Case TipoDato
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    val = Fn.RimuoviZeroSpazioFinale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    While val.Contains("  ")
                        val = val.Replace("  ", " ")
                    End While
                End If
                Return DB.fStr(val)
            Case Tipo.Data
                ' Dots become slashes and anything past ten characters is cut, so "15.03.2024
                ' 00:00:00" becomes "15/03/2024".
                val = val.Replace(".", "/")
                If val.Length > 10 Then
                    val = val.Substring(0, 10)
                End If
                Return DB.fDate(val)
            Case Tipo.DataAAMMGG
                If val = "000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lgg As String = val.Substring(4, 2)
                    Dim lAA As String = "20" & val.Substring(0, 2)

                    val = lgg & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.DataAAAAMMGG
                If val = "00000000" Then
                    val = ""
                End If
                ' Year first, for example "20240315" gives "15/03/2024"; an all-zero value becomes
                ' empty first.
                If val <> "" Then
                    Dim lMM As String = val.Substring(4, 2)
                    Dim lgg As String = val.Substring(6, 2)
                    Dim lAAAA As String = val.Substring(0, 4)

                    val = lgg & "/" & lMM & "/" & lAAAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.DataGGMMAAAA
                If val = "00000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lGG As String = val.Substring(0, 2)
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lAA As String = val.Substring(4, 4)
                    If lGG = "00" Then
                        lGG = "01"
                    End If
                    If lMM = "00" Then
                        lMM = "01"
                    End If

                    val = lGG & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.Numerico
                If RimuoviZeroIniziali Then
                    ' This path trims only here, after the leading-zero step, because the incoming
                    ' value was never trimmed.
                    val = Fn.RimuoviZeroIniziale(val).Trim
                End If
                If Not Fn.IsLong(val) And val <> "" Then
                    val = ""
                End If
                val = val.Replace(",", ".")
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIID
                ' Here leading zeros are removed whether or not RimuoviZeroIniziali is set, unlike
                ' the other numeric branches.
                val = Fn.RimuoviZeroIniziale(val)
                If val <> "" Then
                    val = val.Substring(0, val.Length - 1) & "." & val.Substring(val.Length - 1, 1)
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIIDD
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    val = val.PadLeft(3, "0"c)
                    val = val.Substring(0, val.Length - 2) & "." & val.Substring(val.Length - 2, 2)
                End If
                Return DB.fNum(val)
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Splits a delimited line and reads one column. numeroRipetizione and numeroCampi select a
    ''' column inside a repeating group of fields, and terminatiCampi reports that the line has run
    ''' out of columns.
    ''' </summary>
    Public Function OttieniValorePosizionaleDB(ByVal str As String,
                                               Optional ByVal confronto As Boolean = False,
                                               Optional separatore As String = "|",
                                               Optional numeroRipetizione As Integer = 0,
                                               Optional numeroCampi As Integer = 1,
                                               Optional ByRef terminatiCampi As Boolean = False) As String

        Dim rg As String() = str.Split(separatore)
        ' For example, with InizioCampo 2, numeroCampi 3 and numeroRipetizione 1, pos is 5;
        ' repetition 0 reads the base column.
        Dim pos = Me.InizioCampo + (numeroCampi * numeroRipetizione)

        Dim val As String
        If rg.Length <= pos Then
            val = ""
            ' This is only ever set to True and never reset, so the caller must initialise it and
            ' can stop repeating once it turns True.
            terminatiCampi = True
        Else
            val = rg(pos)

            If EseguiTrim Then
                val = val.Trim
            End If
        End If
        Dim valoreVuoto As String

        ' Runs before the pair replacements, so the empty markers must match the trimmed raw text,
        ' not the replaced text.
        If VuotoSeValori IsNot Nothing Then
            For Each valoreVuoto In VuotoSeValori
                If valoreVuoto = val Then
                    val = ""
                    Exit For
                End If
            Next
        End If
        Dim i As Integer

        If SostituisciCoppie IsNot Nothing Then
            ' Pairs are applied in array order, so a later pair sees the output of the earlier
            ' ones.
            For i = 0 To SostituisciCoppie.Length - 1 Step 2
                val = val.Replace(SostituisciCoppie(i), SostituisciCoppie(i + 1))
            Next
        End If

        Select Case TipoDato
            Case Tipo.Alfanumerico, Tipo.AlfanumericoRimuoviZeroSpazioFinale, Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviZeroSpazioFinale Then
                    val = Fn.RimuoviZeroSpazioFinale(val)
                End If
                If TipoDato = Tipo.AlfanumericoRimuoviSpazioCentraleSuperiore2Caratteri Then
                    While val.Contains("  ")
                        val = val.Replace("  ", " ")
                    End While
                End If
                Return DB.fStr(val)
            Case Tipo.Data
                Return DB.fDate(val)
            Case Tipo.DataAAMMGG
                If val = "000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lgg As String = val.Substring(4, 2)
                    Dim lAA As String = "20" & val.Substring(0, 2)

                    val = lgg & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.DataGGMMAAAA
                If val = "00000000" Then
                    val = ""
                End If
                If val <> "" Then
                    Dim lGG As String = val.Substring(0, 2)
                    Dim lMM As String = val.Substring(2, 2)
                    Dim lAA As String = val.Substring(4, 4)
                    If lGG = "00" Then
                        lGG = "01"
                    End If
                    If lMM = "00" Then
                        lMM = "01"
                    End If

                    val = lGG & "/" & lMM & "/" & lAA
                End If
                If confronto Then
                    Return DB.fDateCmp(val)
                Else
                    Return DB.fDate(val)
                End If
            Case Tipo.Numerico
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val).Trim
                End If
                val = val.Replace(",", ".")
                ' Unlike the other methods, the comma is turned into a dot before the check, and
                ' Fn.isDouble is used, so "12,50" is tested as "12.50".
                If Not Fn.isDouble(val) And val <> "" Then
                    val = ""
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIID
                val = Fn.RimuoviZeroIniziale(val)
                If val <> "" Then
                    ' A one-digit value is padded first, so "5" becomes "05" and then "0.5".
                    If val.Length < 2 Then
                        val = val.PadLeft(2, "0"c)
                    End If
                    val = val.Substring(0, val.Length - 1) & "." & val.Substring(val.Length - 1, 1)
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIIDD
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    If val.Length < 3 Then
                        val = val.PadLeft(3, "0"c)
                    End If
                    val = val.Substring(0, val.Length - 2) & "." & val.Substring(val.Length - 2, 2)
                End If
                Return DB.fNum(val)
            Case Tipo.NumericoIIIIIIIDDD
                If RimuoviZeroIniziali Then
                    val = Fn.RimuoviZeroIniziale(val)
                End If
                If val <> "" Then
                    If val.Length < 4 Then
                        val = val.PadLeft(4, "0"c)
                    End If
                    val = val.Substring(0, val.Length - 3) & "." & val.Substring(val.Length - 3, 3)
                End If
                Return DB.fNum(val)
            Case Else
                Throw New NotImplementedException
        End Select
    End Function


    ''' <summary>
    ''' Optional parameters default to removing leading zeros, trimming and ignoring the offset;
    ''' pValoriSeNulli fills VuotoSeValori.
    ''' </summary>
    Public Sub New(pNome As String,
                   pTipo As Tipo,
                   pInizioCampo As Integer,
                   pLunghezza As Integer,
                   Optional pRimuoviZeroIniziali As Boolean = True,
                   Optional pValoriSeNulli As String() = Nothing,
                   Optional EseguiTrim As Boolean = True,
                   Optional pIniziCampiRipetuti As Boolean = False,
                   Optional pNumeroCampiRipetuti As Integer = 1,
                   Optional pNumeroRipetizioni As Integer = 1,
                   Optional psostituisciCoppie As String() = Nothing,
                   Optional pNomeDataBase As String = "",
                   Optional pIgnoraOffset As Boolean = True)

        Me.Nome = pNome
        Me.TipoDato = pTipo
        Me.InizioCampo = pInizioCampo
        Me.Lunghezza = pLunghezza
        Me.RimuoviZeroIniziali = pRimuoviZeroIniziali
        Me.VuotoSeValori = pValoriSeNulli
        ' The parameter EseguiTrim has the same name as the property, so Me is needed to reach the
        ' property rather than assign the parameter to itself.
        Me.EseguiTrim = EseguiTrim
        Me.InizioCampiRipetuti = pIniziCampiRipetuti
        Me.NumeroCampiRipetuti = pNumeroCampiRipetuti
        Me.NumeroRipetizioni = pNumeroRipetizioni
        Me.SostituisciCoppie = psostituisciCoppie
        Me.NomeDatabase = pNomeDataBase
        Me.IgnoraOffset = pIgnoraOffset
    End Sub

End Class
