Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.Common
Imports System.Globalization
Imports Microsoft.Win32


''' <summary>
''' Builds dialect-specific SQL fragments as plain strings and runs statements over ODBC for Access
''' or SqlClient for SQL Server. Every helper branches on TipoDialettoSQL, so the dialect and
''' connection properties must be set before any other member is called. Fragment builders only
''' return text. Nothing reaches the database until ExecQry, ExecDataReader, OttieniSchema,
''' SchemaDB, ExecQrySchema, ProssimoID, IntegritaCampo or ElencoCodici runs it.
''' </summary>
Public Class OrmDb
    Implements ICloneable
    Public Enum SqlDialetto
        Mysql
        Oracle
        SQLServer
        Access
    End Enum
    ''' <summary>
    ''' Timeout in seconds, assigned to CommandTimeout on commands and adapters created here;
    ''' ADO.NET's default would otherwise be 30 seconds.
    ''' </summary>
    Public Const MAX_TIMEOUT_SQL As Integer = 320
    ''' <summary>
    ''' Read only when StringaConnessione builds a connection string; each stays Nothing until its
    ''' property is assigned.
    ''' </summary>
    Private usrDB, passDB, serverIp, nomeDB, port As String
    Private msgErr As String
    ''' <summary>
    ''' Defaults to Mysql, the enum's zero member, so until TipoDialettoSQL is set most members
    ''' throw NotImplementedException or an Exception.
    ''' </summary>
    Private tipoDialSQL As SqlDialetto
    ''' <summary>
    ''' Registry key and value name written by LockPerFileAumenta and LockPerFileReset; the two
    ''' value constants are hexadecimal text, parsed with base 16 before being stored as a DWORD.
    ''' </summary>
    Public Const ACCESS_PATH_MAX_LOCKS_PER_FILE As String = "SOFTWARE\Microsoft\Jet\4.0\Engines\Jet 4.0\"
    Public Const ACCESS_OPTION_MaxLocksPerFile As String = "MaxLocksPerFile"
    Public Const ACCESS_OPTION_MaxLocksPerFileDefaultValue As String = "251c"
    Public Const ACCESS_OPTION_MaxLocksPerFileCheangedValue As String = "4c4b40"

    Public Property TipoDialettoSQL As SqlDialetto
        Get
            Return tipoDialSQL
        End Get
        Set(ByVal Value As SqlDialetto)
            tipoDialSQL = Value
        End Set
    End Property
    Public Property Username() As String
        Get
            Username = usrDB
        End Get
        Set(ByVal Value As String)
            usrDB = Value
        End Set
    End Property
    Public Property Password() As String
        Get
            Password = passDB
        End Get
        Set(ByVal Value As String)
            passDB = Value
        End Set
    End Property
    Public Property IP() As String
        Get
            IP = serverIp
        End Get
        Set(ByVal Value As String)
            serverIp = Value
        End Set
    End Property
    Public Property NomeDataBase() As String
        Get
            NomeDataBase = nomeDB
        End Get
        Set(ByVal Value As String)
            nomeDB = Value
        End Set
    End Property
    Public Property Porta() As String
        Get
            Porta = port
        End Get
        Set(ByVal Value As String)
            port = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt on every read, so property changes take effect on the next connection opened. Access
    ''' uses the ODBC Access driver with NomeDataBase as the file path and the fixed user Admin. SQL
    ''' Server uses IP as the data source, NomeDataBase as the catalog and a SQL login. Other
    ''' dialects throw.
    ''' </summary>
    Public ReadOnly Property StringaConnessione
        Get
            Select Case TipoDialettoSQL
                Case SqlDialetto.Access
                    ' Pwd is appended only when a password is set; an unset (Nothing) Password
                    ' compares equal to "" in VB, so it also omits the key.
                    If Password <> "" Then
                        Return "Driver={Microsoft Access Driver (*.mdb)};Dbq=" & NomeDataBase & ";Uid=Admin;Pwd=" & Password
                    Else
                        Return "Driver={Microsoft Access Driver (*.mdb)};Dbq=" & NomeDataBase & ";Uid=Admin"
                    End If
                Case SqlDialetto.Mysql
                    Throw New NotImplementedException()
                Case SqlDialetto.Oracle
                    Throw New NotImplementedException()
                Case SqlDialetto.SQLServer

                    Return "Data Source=" & IP & ";Initial Catalog=" & NomeDataBase & ";User Id=" & Username & ";Password=" & Password & ";"
                Case Else
                    Throw New NotImplementedException()
            End Select
        End Get
    End Property
    ''' <summary>
    ''' elenco dei tipi di oggetto:
    ''' </summary>
    ''' <param name="tipoOggetto"></param>
    ''' <param name="nomeCampoFiltrare"></param>
    ''' <param name="valoreCampoFiltrare"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OttieniSchema(tipoOggetto As String, nomeCampoFiltrare As String, valoreCampoFiltrare As String) As DataTable
        ' Opens a dedicated connection and reads a schema collection by name through GetSchema.
        ' The Finally closes the connection on the Return paths too. With an empty filter field
        ' the whole collection comes back; otherwise rows are filtered in memory on the
        ' disconnected table.
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim conn As New OdbcConnection(StringaConnessione())
                conn.Open()
                Try
                    Dim tbl As DataTable = conn.GetSchema(tipoOggetto)
                    If nomeCampoFiltrare = "" Then
                        Return tbl
                    End If
                    Dim dv As New DataView(tbl)
                    ' The DataView filter is field=value with valoreCampoFiltrare inserted
                    ' verbatim, so a text value must already be quoted in DataView syntax; for
                    ' example TABLE_NAME and 'X' give TABLE_NAME='X'.
                    dv.RowFilter = nomeCampoFiltrare & "=" & valoreCampoFiltrare
                    Return dv.ToTable
                Finally
                    conn.Close()
                End Try
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Dim conn As New SqlConnection(StringaConnessione())
                conn.Open()
                Try
                    Dim tbl As DataTable = conn.GetSchema(tipoOggetto)
                    If nomeCampoFiltrare = "" Then
                        Return tbl
                    End If
                    Dim dv As New DataView(tbl)
                    dv.RowFilter = nomeCampoFiltrare & "=" & valoreCampoFiltrare
                    Return dv.ToTable
                Finally
                    conn.Close()
                End Try
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' mette la stringa tra apici e sostituisce apici singoli e '?' 
    ''' </summary>
    ''' <param name="stringa"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fStr(ByVal stringa As String) As String
        ' Quotes a value as an SQL string literal by doubling single quotes. Nothing becomes the
        ' empty literal '' rather than NULL. Only Access and SQL Server are handled.
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                If stringa Is Nothing Then
                    Return "''"
                Else
                    ' In Access each ? is moved out of the literal and rebuilt with chr(63)
                    ' concatenated back in, so no bare question mark, which ODBC treats as a
                    ' parameter marker, appears in the statement text. Example: it's? becomes
                    ' 'it''s'& chr(63) &''.
                    Return "'" & stringa.Replace("'", "''").Replace("?", "'& chr(63) &'") & "'"
                End If
            Case SqlDialetto.SQLServer
                If stringa Is Nothing Then
                    Return "''"
                Else
                    Return "'" & stringa.Replace("'", "''") & "'"
                End If
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' questa funzione serve per ottenere l'ordinamento NUMERICO nelle stringhe tipo 11 - 2 - 5  la restitisce 2-5-11
    ''' </summary>
    ''' <param name="valore"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fOrdinamentoNumerico(ByVal valore As String, Optional ByVal desc As Boolean = False) As String
        ' Produces an ORDER BY fragment; in Access the expression is returned unchanged, so the
        ' numeric ordering applies only to SQL Server.
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return valore
            Case SqlDialetto.SQLServer
                ' The first sort key is the value cast to bigint when numeric, else a bigint
                ' sentinel, and the raw text follows as tie-breaker. For valore=cod, desc=False
                ' this gives CASE WHEN IsNumeric(cod)=1 THEN CAST(cod AS bigint) ELSE
                ' 9223372036854775807 END ,cod, so 2, 5, 11 sort numerically and non-numeric codes
                ' come after them. With desc the sentinel turns negative and both keys get DESC,
                ' keeping non-numeric codes last. IIf and IsNumeric here are this class's SQL
                ' builders, while Interaction.IIf chooses between VB values at build time.
                Return IIf(IsNumeric(valore), fCnLng(valore), Interaction.IIf(desc, "-9223372036854775807", "9223372036854775807")) & Interaction.IIf(desc, " DESC", "") & "," & valore & Interaction.IIf(desc, " DESC", "")
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fImpR(ByVal campo As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access formats the value as text with two decimals. SQL Server casts it to
                ' DECIMAL(12,2), at most ten integer digits, and REPLACE hands it back as text.
                Return " FORMAT (" & campo & ", '##0.00')"
            Case SqlDialetto.SQLServer
                Return " REPLACE(CAST(" & campo & " AS DECIMAL(12,2)),',',',') "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fImpR(ByVal campo As String, ByVal numDecimali As Integer) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.SQLServer
                ' Treats the column as an integer scaled by 10^numDecimali: campo=12345 with
                ' numDecimali=2 becomes CAST(12345 AS DECIMAL(12,2))/100, recast to DECIMAL(12,2),
                ' that is 123.45. Only SQL Server is supported.
                Return " REPLACE(CAST(CAST(" & campo & " AS DECIMAL(12," & numDecimali & "))/" & System.Math.Pow(10, numDecimali) & " AS DECIMAL(12," & numDecimali & ")),',',',')"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fPercR(ByVal campo As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access's Percent format multiplies by 100 and appends %, so the value is divided
                ' by 100 first: 12.5 becomes 0.125 and shows as 12.50%. SQL Server reaches the
                ' same text by casting to numeric(10,2) and appending '%'.
                Return " FORMAT (Cdbl(" & campo & ")/100,'Percent')"
            Case SqlDialetto.SQLServer
                Return " CAST(CAST(" & campo & " AS numeric(10,2)) AS varchar(15)) + '%' "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Pads a column with zeros to a fixed width by concatenating it with lunghezza zeros, then
    ''' cutting with RIGHT, or with LEFT when right is True. Example: lunghezza=5 on 42 gives
    ''' RIGHT('00000'+'42',5), which is 00042. Longer values are cut to lunghezza characters. Concat
    ''' runs before the dialect check, so unsupported dialects fail inside Concat.
    ''' </summary>
    Public Function fPad(ByVal campo As String, ByVal lunghezza As Integer, Optional ByVal right As Boolean = False) As String
        If right Then
            campo = Concat(campo, "'" & "".PadRight(lunghezza, "0"c) & "'")
        Else
            campo = Concat("'" & "".PadRight(lunghezza, "0"c) & "'", campo)
        End If
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return If(right, " LEFT(", " RIGHT(") & campo & "," & lunghezza.ToString & ")"
            Case SqlDialetto.SQLServer
                Return If(right, " LEFT(", " RIGHT(") & campo & "," & lunghezza.ToString & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Same padding scheme with any fill and with the column first converted through fCnStr. The
    ''' fill is charPad padded to len with its own first character. With left True the fill goes in
    ''' front and RIGHT keeps the last len characters. There is no declared return type, so the
    ''' result is an Object.
    ''' </summary>
    Public Function fPad(ByVal campo As String, ByVal charPad As String, ByVal left As Boolean, ByVal len As Integer)
        Dim ret As String
        If left Then
            ' crea iniziale stringa di padding
            ret = charPad.PadLeft(len, CChar(charPad))
            ' concatena con le espressioni inserite
            ret = Concat("'" & ret & "'", fCnStr(campo))
            ' applica la corretta lunghezza desiderata
            ret = "RIGHT(" & ret & "," & len.ToString & ")"
        Else
            ' crea iniziale stringa di padding
            ret = charPad.PadRight(len, CChar(charPad))
            ' concatena con le espressioni inserite
            ret = Concat(fCnStr(campo), "'" & ret & "'")
            ' applica la corretta lunghezza desiderata
            ret = "LEFT(" & ret & "," & len.ToString & ")"
        End If
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return ret
            Case SqlDialetto.SQLServer
                Return ret
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Turns a value into a numeric SQL literal: Nothing or blank text gives NULL, a comma
    ''' separator becomes a dot, and the text is then checked by LetteraleNumerico. Example: 1,5
    ''' gives 1.5, while 1.234,5 becomes 1.234.5 and is rejected with ArgumentException. The untyped
    ''' parameter accepts any object through its ToString.
    ''' </summary>
    Public Function fNum(ByVal numero) As String
        If numero Is Nothing Then
            Return "NULL"
        ElseIf numero.ToString.Trim = "" Then
            Return "NULL"
        Else
            Return LetteraleNumerico(numero.ToString.Replace(",", "."))
        End If
    End Function
    ''' <summary>
    ''' Validates with the invariant culture and NumberStyles.Float, which allows sign, decimal
    ''' point, exponent and surrounding spaces but no thousands separators. It returns the text as
    ''' given, not the parsed Double, so 1e3 or " 7 " reach the SQL unchanged.
    ''' </summary>
    Private Function LetteraleNumerico(ByVal testo As String) As String
        Dim valore As Double
        If Not Double.TryParse(testo, NumberStyles.Float, CultureInfo.InvariantCulture, valore) Then
            Throw New ArgumentException("Valore numerico non valido: " & testo)
        End If
        Return testo
    End Function
    ''' <summary>
    ''' Delegates to this class's IIf with the condition campo IS NULL, yielding IIf(...) in Access
    ''' or CASE WHEN ... END in SQL Server; the result is an untyped Object.
    ''' </summary>
    Public Function IsNULL(ByVal campo As String, ByVal senullo As String)
        Return IIf(campo & " IS NULL", senullo, campo)
    End Function
    ''' <summary>
    ''' Returns SQL text, not a value. Inside the class an unqualified IIf resolves to this member,
    ''' which is why VB's own function is written Interaction.IIf elsewhere. condizione must already
    ''' be a valid SQL boolean expression.
    ''' </summary>
    Public Function IIf(ByVal condizione As String, ByVal seVero As String, ByVal seFalso As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return "IIf(" & condizione & "," & seVero & "," & seFalso & ")"
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql IIf non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle IIf non implementato")
            Case SqlDialetto.SQLServer
                Return "CASE " & " WHEN " & condizione & " THEN " & seVero & " ELSE " & seFalso & " END "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Also returns SQL text. SQL Server's ISNUMERIC yields an int, so =1 is appended to make the
    ''' result usable as a condition in IIf or CASE.
    ''' </summary>
    Public Function IsNumeric(ByVal valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return "IsNumeric(" & valore & ")"
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql IIf non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle IIf non implementato")
            Case SqlDialetto.SQLServer
                Return "IsNumeric(" & valore & ")=1"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Effettua la concatenazione tra stringhe , stringhe già tra apici introdotte come primo e ultimo char
    ''' non verranno modificati 
    ''' </summary>
    ''' <param name="str"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Concat(ByVal ParamArray str() As String) As String
        ' Access wraps every piece, literals included, in Cstr(IIf(piece IS NULL,'',piece)) and
        ' joins with &, so a NULL piece adds an empty string. SQL Server joins with +, where a
        ' NULL operand would null the whole result. Pieces that are literals pass through; others
        ' are cast to VARCHAR(1000) and guarded by ValoreSeNullo. An empty argument list returns
        ' "".
        Dim ris As String = ""
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                For i As Integer = 0 To str.Length - 1
                    ris &= "Cstr(" & IsNULL(str(i), "''") & ")"
                    If i < str.Length - 1 Then
                        ris &= " & "
                    End If
                Next
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialetto.SQLServer
                For i As Integer = 0 To str.Length - 1
                    ' A piece counts as a literal only if its trimmed text both begins and ends
                    ' with a quote, such as '/'; text such as 'a' + col ends otherwise and is cast
                    ' like any expression.
                    If str(i).Trim.StartsWith("'") And str(i).Trim.EndsWith("'") Then
                        ris &= str(i)
                    Else
                        ris &= ValoreSeNullo("CAST(" & str(i) & " AS VARCHAR(1000))", "''")
                    End If
                    If i < str.Length - 1 Then
                        ris &= " + "
                    End If
                Next
        End Select
        Return ris
    End Function
    Public Function fCnDbl(ByVal Valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' CDbl in Access and a cast to float in SQL Server both give a double-precision
                ' value.
                Return "CDbl(" & Valore & ")"
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialetto.SQLServer
                Return "CAST(" & Valore & " AS float)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fCnDate(ByVal Valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return "CDate(" & Valore & ")"
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialetto.SQLServer
                ' Every dot becomes a colon before the cast, so a time written hh.mm.ss parses;
                ' fDate and fDateCmp apply the same substitution to literals.
                Return "CAST(REPLACE(" & Valore & ",'.',':') AS datetime)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' RIMUOVE I ZERI INIZIALI PER AVERE COLLEGAMENTO NUMERICO (PRIMA VANIFICATO DALLO 0001 != 1 )
    ''' </summary>
    ''' <param name="campo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fStrRimuoviZeroIniziali(ByVal campo As String) As Object
        ' Numeric text is round-tripped through an integer so leading zeros vanish: in SQL Server
        ' '0001' becomes CAST(CAST('0001' AS bigint) AS varchar(8000)), that is '1', letting it
        ' match 1. Non-numeric values are kept as they are.
        Return IIf(IsNumeric(campo), fCnStr(fCnLng(campo)), campo)
    End Function

    Public Function fCnStr(ByVal Valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access guards the conversion so a Null column becomes ''; the SQL Server cast
                ' leaves NULL as NULL.
                Return IIf(Valore & " IS NULL", "''", "CStr(" & Valore & ")")
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialetto.SQLServer
                Return "CAST(" & Valore & " AS varchar(8000))"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fCnLng(ByVal Valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access CLng is a 32-bit Long while SQL Server uses bigint, so values beyond the
                ' 32-bit range convert only in SQL Server.
                Return "CLng(" & Valore & ")"
            Case SqlDialetto.Mysql
                Throw New Exception("Mysql Concat non implementato")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Concat non implementato")
            Case SqlDialetto.SQLServer
                Return "CAST(" & Valore & " AS bigint)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fDblR(ByVal campo As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access output matches fImpR. SQL Server returns the DECIMAL(12,2) cast without
                ' REPLACE, so there the result stays numeric.
                Return " FORMAT (" & campo & ", '##0.00')"
            Case SqlDialetto.SQLServer
                Return " CAST(" & campo & " AS DECIMAL(12,2)) "
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function fDbl(ByVal numero As String) As String
        ' Requires a non-Nothing string, since it is trimmed directly. Blank text gives NULL;
        ' other text goes through LetteraleNumerico after comma-to-dot, as in fNum.
        If numero.Trim = "" Then
            Return "NULL"
        Else
            Return LetteraleNumerico(numero.Replace(",", "."))
        End If
    End Function
    Public Function fBool(ByVal valore As Boolean) As String
        ' The 1/0 literal is the form Bool maps back to True and False.
        If valore Then
            Return "1"
        Else
            Return "0"
        End If
    End Function
    Public Function fBool(ByVal valore As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access only: empty text gives NULL; otherwise CBool reads values such as True,
                ' False or numeric text and maps them to 'S' or 'N'. Text CBool cannot read raises
                ' InvalidCastException.
                If valore = "" Then
                    Return "NULL"
                Else
                    If CBool(valore) Then
                        Return "'S'"
                    Else
                        Return "'N'"
                    End If
                End If
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function Bool(ByVal val As String) As Boolean
        ' Any value other than "1" or "0", Nothing included, leaves the function without a Return
        ' and so yields False, Boolean's default.
        If val = "1" Then
            Return True
        ElseIf val = "0" Then
            Return False
        End If
    End Function

    Public Function fDate(ByVal data) As String
        If data Is Nothing Then
            Return "NULL"
        Else
            ' data is late bound, so Trim needs a String at run time; Nothing and blank both give
            ' NULL.
            If data.Trim = "" Then
                Return "NULL"
            Else
                Select Case TipoDialettoSQL
                    Case SqlDialetto.Access
                        ' Access keeps the text as given inside quotes, only doubling single
                        ' quotes.
                        Return "'" & data.ToString.Replace("'", "''") & "'"
                    Case SqlDialetto.Mysql
                        ' Reorders dd?MM?yyyy text, day at index 0-1, month 3-4 and year 6-9, into
                        ' 'yyyyMMdd'; text shorter than 10 characters throws
                        ' ArgumentOutOfRangeException.
                        Return "'" & (data.ToString.Substring(6, 4) & data.ToString.Substring(3, 2) & data.ToString.Substring(0, 2)).Replace("'", "''") & "'"
                    Case SqlDialetto.Oracle
                        Throw New Exception("Oracle formattazione data non è gestito")
                    Case SqlDialetto.SQLServer
                        Return "'" & data.ToString.Replace(".", ":").Replace("'", "''") & "'"
                    Case Else
                        Throw New NotImplementedException
                End Select
            End If
        End If
    End Function
    ''' <summary>
    ''' Converte una stringa o un campo di database in un formato stringa visualizzato invariabilmente nella forma
    ''' dd/MM/yyyy
    ''' </summary>
    ''' <param name="campo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function fDateR(campo) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' In an Access Format string mm is the month; CONVERT style 103 in SQL Server also
                ' yields dd/mm/yyyy, exactly 10 characters for char(10). MySQL returns the column
                ' unchanged.
                Return "Format(" & campo & ",'dd/mm/yyyy')"
            Case SqlDialetto.Mysql
                Return campo
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle formattazione data non è gestito")
            Case SqlDialetto.SQLServer
                Return "CONVERT(char(10)," & campo & " , 103)"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    Public Function fDateCmp(ByVal data)
        If data Is Nothing Then
            Return "NULL"
        Else
            If data.Trim = "" Then
                Return "NULL"
            Else
                Select Case TipoDialettoSQL
                    Case SqlDialetto.Access
                        ' Builds an Access date literal #yyyy/MM/dd# from dd?MM?yyyy text, so
                        ' comparisons use a date value instead of text. MySQL and SQL Server
                        ' behave as in fDate. The return type is undeclared, so it is Object.
                        Return "#" & data.ToString.Substring(6, 4) & "/" & data.ToString.Substring(3, 2) & "/" & data.ToString.Substring(0, 2) & "#"
                    Case SqlDialetto.Mysql
                        Return "'" & (data.ToString.Substring(6, 4) & data.ToString.Substring(3, 2) & data.ToString.Substring(0, 2)).Replace("'", "''") & "'"
                    Case SqlDialetto.Oracle
                        Throw New Exception("Oracle formattazione data non è gestito")
                    Case SqlDialetto.SQLServer
                        Return "'" & data.Replace(".", ":").Replace("'", "''") & "'"
                    Case Else
                        Throw New NotImplementedException
                End Select
            End If
        End If
    End Function
    ''' <summary>
    ''' Opens a connection per call, runs a non-query with MAX_TIMEOUT_SQL and closes in Finally, so
    ''' the connection is released even when the statement fails and the exception propagates.
    ''' </summary>
    Public Sub ExecQry(ByVal sql As String)
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim conn As New OdbcConnection(StringaConnessione())
                Dim comm As OdbcCommand
                conn.Open()
                Try
                    comm = New OdbcCommand(sql, conn)
                    comm.CommandTimeout = MAX_TIMEOUT_SQL
                    comm.ExecuteNonQuery()
                Finally
                    conn.Close()
                End Try
            Case SqlDialetto.Mysql
            Case SqlDialetto.Oracle
            Case SqlDialetto.SQLServer
                Dim conn As New SqlConnection(StringaConnessione())
                Dim comm As SqlCommand
                conn.Open()
                Try
                    comm = New SqlCommand(sql, conn)
                    comm.CommandTimeout = MAX_TIMEOUT_SQL
                    comm.ExecuteNonQuery()
                Finally
                    conn.Close()
                End Try

        End Select
    End Sub

    ''' <summary>
    ''' Runs on the caller's open connection and optional transaction and opens or closes nothing,
    ''' so the caller owns the connection and the returned reader. The DbConnection and
    ''' DbTransaction are narrowed implicitly to the Odbc or Sql types of the current dialect, so a
    ''' mismatched object raises InvalidCastException; OttieniConnesione returns the matching type.
    ''' </summary>
    Public Function ExecDataReader(ByVal sql As String, ByRef connessioneUtilizzare As DbConnection, Optional ByRef transazioneUtilizzare As DbTransaction = Nothing) As DbDataReader
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim comm As New OdbcCommand(sql, connessioneUtilizzare)
                comm.Transaction = transazioneUtilizzare
                Return comm.ExecuteReader()
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Dim comm As New SqlCommand(sql, connessioneUtilizzare)
                comm.Transaction = transazioneUtilizzare
                Return comm.ExecuteReader()
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Può essere eseguita la query o avere come valore di ritorno il datatable
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Public Sub ExecQry(ByVal sql As String, ByRef tbl As DataTable, Optional ByRef connessioneUtilizzare As DbConnection = Nothing, Optional ByRef transazioneUtilizzare As DbTransaction = Nothing)
        ' tbl is replaced by a new DataTable first, so rows never accumulate across calls on the
        ' same variable.
        tbl = New DataTable
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                If connessioneUtilizzare Is Nothing Then
                    Dim conn As New OdbcConnection(StringaConnessione())
                    conn.Open()
                    Try
                        Dim da As New OdbcDataAdapter(sql, conn)
                        da.Fill(tbl)
                    Finally
                        conn.Close()
                    End Try
                Else
                    ' A supplied connection is used as given: Fill leaves an open connection open,
                    ' and opens and closes a closed one by itself.
                    Dim da As New OdbcDataAdapter(sql, connessioneUtilizzare)
                    da.SelectCommand.Transaction = transazioneUtilizzare
                    da.Fill(tbl)
                End If
            Case SqlDialetto.Mysql
            Case SqlDialetto.Oracle
            Case SqlDialetto.SQLServer
                If connessioneUtilizzare Is Nothing Then
                    Dim conn As New SqlConnection(StringaConnessione())
                    conn.Open()
                    Try
                        Dim da As New SqlDataAdapter(sql, conn)
                        ' Only the SQL Server adapters get MAX_TIMEOUT_SQL; the Access adapters
                        ' keep the driver's default command timeout.
                        da.SelectCommand.CommandTimeout = MAX_TIMEOUT_SQL
                        da.Fill(tbl)
                    Finally
                        conn.Close()
                    End Try
                Else
                    Dim da As New SqlDataAdapter(sql, connessioneUtilizzare)
                    da.SelectCommand.Transaction = transazioneUtilizzare
                    da.SelectCommand.CommandTimeout = MAX_TIMEOUT_SQL
                    da.Fill(tbl)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The next key is MAX(campo)+1, read through ExecQry so it can share a caller's connection and
    ''' transaction. An empty table gives MAX = NULL and returns "0"; a maximum of 41 returns "42".
    ''' The maximum must parse as Integer, otherwise FormatException or OverflowException is raised.
    ''' </summary>
    Public Function ProssimoID(ByVal campo As String, ByVal tabella As String, Optional ByRef connessioneUtilizzare As DbConnection = Nothing, Optional ByRef transazioneUtilizzare As DbTransaction = Nothing) As String
        Dim tbl As New DataTable
        ExecQry("SELECT MAX(" & campo & ") FROM " & tabella, tbl, connessioneUtilizzare, transazioneUtilizzare)
        If IsDBNull(tbl.Rows(0)(0)) Or tbl.Rows(0)(0) Is Nothing Then
            Return "0"
        Else
            Return (Integer.Parse(tbl.Rows(0)(0).ToString) + 1).ToString
        End If
    End Function
    ''' <summary>
    ''' True when at least one row has campo = valore, always on a fresh connection. valore is
    ''' inserted verbatim, so pass it preformatted with fStr for text or fNum for numbers.
    ''' </summary>
    Public Function IntegritaCampo(ByVal campo As String, ByVal tabella As String, ByVal valore As String) As Boolean
        Dim tbl As New DataTable
        ExecQry("SELECT COUNT(*) FROM " & tabella & " WHERE " & campo & " = " & valore, tbl)
        If tbl.Rows(0)(0).ToString = "0" Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Turns the first column of tbl into an IN list: rows 3 and 7 give (3,7), or ('3','7') through
    ''' fStr when flstr is True. An empty table still yields a one-element list, (-1) or a quoted
    ''' placeholder, so an IN clause built from it stays syntactically valid.
    ''' </summary>
    Public Function ElencaRisultati(ByVal tbl As DataTable, ByVal flstr As Boolean) As String
        Dim lista As String = ""
        For Each r As DataRow In tbl.Rows
            If flstr Then
                lista &= fStr(r(0).ToString) & ","
            Else
                lista &= r(0).ToString & ","
            End If
        Next
        If lista.Length > 0 Then
            ' Drops the trailing comma left by the loop.
            lista = lista.Remove(lista.Length - 1, 1)
            Return "(" & lista & ")"
        Else
            If flstr Then
                Return "('ççç')"
            Else
                Return "(-1)"
            End If
        End If
    End Function
    ''' <summary>
    ''' chiede al database l'elenco dei valori
    ''' </summary>
    ''' <param name="nometabella"></param>
    ''' <param name="campocercato"></param>
    ''' <param name="whereCond"></param>
    ''' <param name="flStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ElencoCodici(ByVal nometabella As String, ByVal campocercato As String, ByVal whereCond As String, ByVal flStr As Boolean) As String
        Dim tbl As New DataTable
        Dim lista As String = ""
        ' whereCond is appended verbatim after the table name, so it must carry its own WHERE
        ' keyword or be empty. List building then follows ElencaRisultati.
        Dim sql As String = "SELECT DISTINCT " & campocercato & " FROM  " & nometabella & " " & whereCond
        ExecQry(sql, tbl)
        For Each r As DataRow In tbl.Rows
            If flStr Then
                lista &= fStr(r(0)) & ","
            Else
                lista &= r(0) & ","
            End If
        Next
        If lista.Length > 0 Then
            lista = lista.Remove(lista.Length - 1, 1)
            Return "(" & lista & ")"
        Else
            If flStr Then
                Return "('ççç')"
            Else
                Return "(-1)"
            End If
        End If
    End Function

    Public Function FormattaDataMMAAAA(ByVal data As String) As String
        ' Inside the class Mid is this class's SQL builder, so this yields SQL taking characters
        ' 3-4 and 5-8 of a column joined by '/'; ddMMyyyy text becomes MM/yyyy. The quoted '/'
        ' passes Concat untouched in SQL Server.
        Return Concat(Mid(data, 3, 2), "'/'", Mid(data, 5, 4))
    End Function
    Public Function FormattaDataGGMMAAAA(ByVal data As String) As String
        ' Takes characters 1-2, 3-4 and 5-8 with slashes between, so ddMMyyyy text becomes
        ' dd/MM/yyyy.
        Return Concat(Mid(data, 1, 2), "'/'", Mid(data, 3, 2), "'/'", Mid(data, 5, 4))
    End Function
    ''' <summary>
    ''' Access Mid and SQL Server SUBSTRING are both 1-based with (start, length), so the same
    ''' arguments mean the same slice in either dialect.
    ''' </summary>
    Public Function Mid(ByVal val As String, ByVal iPartenza As Integer, ByVal nCaratt As Integer) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return "Mid(" & val & "," & iPartenza.ToString & "," & nCaratt.ToString & ")"
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Return "SUBSTRING(" & val & "," & iPartenza.ToString & "," & nCaratt.ToString & ")"

            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function Trim(ByVal val As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Both dialects nest LTRIM and RTRIM to strip spaces on both sides; inside the
                ' class, unqualified Trim, Len and Mid calls reach these SQL builders, while
                ' String.Trim calls on instances are unaffected.
                Return "LTRIM(RTRIM(" & val & "))"
            Case SqlDialetto.Mysql
                Throw New Exception("MySql Mid non implementata")
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle Mid non implementata")
            Case SqlDialetto.SQLServer
                Return "LTRIM(RTRIM(" & val & "))"

            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function Instr(ByVal stringa As String, ByVal valoreCercare As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return " INSTR(" & stringa & "," & valoreCercare & ")"
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                ' CHARINDEX takes the searched value first and the string second, the reverse of
                ' Access INSTR, so the arguments are swapped; both are 1-based and return 0 when
                ' the value is absent.
                Return "CHARINDEX(" & valoreCercare & "," & stringa & ")"
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function Len(ByVal stringa As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Return " Len(" & stringa & ")"
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Return "Len(" & stringa & ")"

            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    Public Function Year(ByVal stringa As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' YEAR exists with the same meaning in both dialects, so only the SQL text wrapper
                ' differs.
                Return " YEAR(" & stringa & ")"
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Return "YEAR(" & stringa & ")"

            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' usato quando nella select abbiamo una sotto select del tipo IN 
    ''' </summary>
    ''' <param name="lstCF"></param>
    ''' <param name="campo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PreparaFiltroOr(ByVal lstCF As List(Of String), ByVal campo As String) As String
        ' Builds an OR chain of equality tests on quoted values, skipping empty strings:
        ' {"a","","b"} gives (campo='a' OR campo='b' ). If no value remains the filter is (1=0 ),
        ' which matches no rows.
        Dim q As String = "("
        Dim filtri As Boolean = False
        For i As Integer = 0 To lstCF.Count - 1
            If lstCF(i) <> "" Then
                q &= campo & "=" & fStr(lstCF(i)) & " OR "
                filtri = True
            End If
        Next
        If Not filtri Then
            q &= "1=0 "
        Else
            ' Cuts the last three characters, OR and a space, of the trailing " OR ", leaving one
            ' space before the closing bracket.
            q = q.Substring(0, q.Length - 3)
        End If
        q &= ")"
        Return q
    End Function
    ''' <summary>
    ''' numeric takes precedence over filtroLike: values go through fNum, so non-numeric text raises
    ''' ArgumentException. Otherwise filtroLike wraps each value in % before quoting, so ab becomes
    ''' campo LIKE '%ab%'. Otherwise plain equality with fStr is used. Empty handling matches
    ''' PreparaFiltroOr.
    ''' </summary>
    Public Function PreparaFiltroIn(ByVal elencoValori As List(Of String), ByVal campo As String, Optional ByVal filtroLike As Boolean = False,
                                    Optional ByVal numeric As Boolean = False) As String
        Dim q As String = "("
        Dim filtri As Boolean = False
        For i As Integer = 0 To elencoValori.Count - 1
            If elencoValori(i) <> "" Then
                If numeric Then
                    q &= campo & "=" & fNum(elencoValori(i)) & " OR "
                Else
                    If filtroLike = True Then
                        q &= campo & " LIKE " & fStr("%" & elencoValori(i) & "%") & " OR "
                    Else
                        q &= campo & "=" & fStr(elencoValori(i)) & " OR "
                    End If

                End If
                filtri = True
            End If
        Next
        If Not filtri Then
            q &= "1=0 "
        Else
            q = q.Substring(0, q.Length - 3)
        End If
        q &= ")"
        Return q
    End Function
    ''' <summary>
    ''' With stringa True an empty string is treated like NULL, so both become valore; with False
    ''' only NULL is replaced. Concat uses the string form. The return is an untyped Object.
    ''' </summary>
    Public Function ValoreSeNullo(ByVal nomeCampo As String, ByVal valore As String, Optional ByVal stringa As Boolean = True)
        If stringa Then
            Return IIf(nomeCampo & " = '' OR " & nomeCampo & " IS NULL", valore, nomeCampo)
        Else
            Return IIf(nomeCampo & " IS NULL", valore, nomeCampo)
        End If
    End Function

    ''' <summary>
    ''' Returns an opened connection that the caller must close; its concrete type matches what
    ''' ExecDataReader and the connection-taking ExecQry overloads expect, and BeginTransaction on
    ''' it yields the matching transaction type.
    ''' </summary>
    Public Function OttieniConnesione() As DbConnection
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim conn As New OdbcConnection(StringaConnessione())
                conn.Open()
                Return conn
            Case SqlDialetto.Mysql
                Throw New NotImplementedException
            Case SqlDialetto.Oracle
                Throw New NotImplementedException
            Case SqlDialetto.SQLServer
                Dim conn As New SqlConnection(StringaConnessione())
                conn.Open()
                Return conn
            Case Else
                Throw New NotImplementedException
        End Select

    End Function
    ''' <summary>
    ''' SOVRACCARICATO CON TRANSAZIONE E CONNESSIONE Presenti!
    ''' QUESTA FUNZIONE NON RESTITUISCE VALORE
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="conn"></param>
    ''' <remarks></remarks>
    Public Sub ExecQry(ByVal sql As String, ByVal conn As DbConnection, Optional ByVal trans As DbTransaction = Nothing)
        ' With neither a connection nor a transaction the single-argument ExecQry runs the
        ' statement on its own connection. Otherwise the command runs on conn inside trans and the
        ' connection is left open for the caller.
        If conn Is Nothing And trans Is Nothing Then
            ExecQry(sql)
            Exit Sub
        End If
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim comm As New OdbcCommand(sql, conn, trans)
                comm.ExecuteNonQuery()
                comm.Dispose()
            Case SqlDialetto.Mysql
            Case SqlDialetto.Oracle
                Throw New Exception("Oracle ExecQry non implementata")
            Case SqlDialetto.SQLServer
                Dim comm As New SqlCommand(sql, conn, trans)
                comm.CommandTimeout = MAX_TIMEOUT_SQL
                comm.ExecuteNonQuery()
        End Select
    End Sub
    ''' <summary>
    ''' Lists base tables sorted by name. The ODBC Access collection marks user tables TABLE and SQL
    ''' Server marks them BASE TABLE, so the filters differ; views and system tables are left out.
    ''' Filtering happens after the connection is closed, on the disconnected table.
    ''' </summary>
    Public Function SchemaDB() As DataTable
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Dim cnn As New OdbcConnection(StringaConnessione)
                Dim schema As New DataTable
                cnn.Open()
                Try
                    schema = cnn.GetSchema("Tables")
                Finally
                    cnn.Close()
                End Try
                Dim dv As New DataView(schema, "TABLE_TYPE = 'TABLE'", "", DataViewRowState.CurrentRows)
                dv.Sort = "TABLE_NAME"
                Return dv.ToTable()
            Case SqlDialetto.SQLServer
                Dim cnn As New SqlConnection(StringaConnessione)
                Dim schema As New DataTable
                cnn.Open()
                Try
                    schema = cnn.GetSchema("tables")
                Finally
                    cnn.Close()
                End Try
                Dim dv As New DataView(schema, "TABLE_TYPE = 'BASE TABLE'", "", DataViewRowState.CurrentRows)
                dv.Sort = "TABLE_NAME"
                Return dv.ToTable()
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Viene fatta la select ma senza dati quindi lo schema dei dati
    ''' </summary>
    ''' <param name="sql"></param>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Public Sub ExecQrySchema(ByVal sql As String, ByRef tbl As DataTable, Optional ByRef connessioneUtilizzare As OdbcConnection = Nothing, Optional ByRef transazioneUtilizzare As DbTransaction = Nothing)
        ' FillSchema reads column structure without fetching rows, so tbl gets columns only. The
        ' SQL Server path always works on a fresh connection built from StringaConnessione; the
        ' Access path follows the ExecQry connection rules.
        tbl = New DataTable
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                If connessioneUtilizzare Is Nothing Then
                    Dim conn As New OdbcConnection(StringaConnessione())
                    conn.Open()
                    Try
                        Dim da As New OdbcDataAdapter(sql, conn)
                        da.FillSchema(tbl, SchemaType.Source)
                    Finally
                        conn.Close()
                    End Try
                Else
                    Dim da As New OdbcDataAdapter(sql, connessioneUtilizzare)
                    da.SelectCommand.Transaction = transazioneUtilizzare
                    da.FillSchema(tbl, SchemaType.Source)
                End If
            Case SqlDialetto.SQLServer
                Dim conn As New SqlConnection(StringaConnessione())
                conn.Open()
                Try
                    Dim da As New SqlDataAdapter(sql, conn)
                    da.FillSchema(tbl, SchemaType.Source)
                Finally
                    conn.Close()
                End Try
            Case Else
                Throw New NotImplementedException("ExecQeySchema non implementato")
        End Select
    End Sub

    ''' <summary>
    ''' Access has no STUFF, so it is rebuilt as LEFT(s,start-1) &amp; ins &amp;
    ''' MID(s,start+delete). For s='abcdef', start 3, delete 2 and ins 'X', both forms give abXef.
    ''' All arguments are SQL text inserted verbatim.
    ''' </summary>
    Public Function Stuff(ByVal stringOrig As String, ByVal start As String, ByVal delete As String, ByVal stringIns As String)
        Select Case TipoDialettoSQL
            Case SqlDialetto.SQLServer
                Return "STUFF(" & stringOrig & "," & start & "," & delete & "," & stringIns & ")"
            Case SqlDialetto.Access
                Return "LEFT(" & stringOrig & ", " & start & "-1) & " & stringIns & "  &  MID(" & stringOrig & ", " & start & " + " & delete & ")"
            Case Else
                Throw New NotImplementedException("Funzione Stuff non implementata")
        End Select
    End Function
    Public Function FormattaDataAAAAMMGG(ByVal data As String) As String
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                ' Access only: reorders characters 5-8, 3-4 and 1-2 of the column with slashes, so
                ' ddMMyyyy text becomes yyyy/MM/dd.
                Return "Mid(" & data & ",5,4) & '/' & Mid(" & data & ",3,2) & '/' & Mid(" & data & ",1,2)"
            Case Else
                Throw New NotImplementedException("Funzione Stuff non implementata")
        End Select
    End Function
    ''' <summary>
    ''' Per far crescere il numero max di lock per file di Access
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LockPerFileAumenta()
        ' Writes MaxLocksPerFile under the Jet 4.0 key in HKEY_LOCAL_MACHINE, creating the key if
        ' missing, as a DWORD parsed from the hex constant. Any failure, such as lacking rights to
        ' write that hive, is caught and ignored, so the caller gets no signal whether the value
        ' changed. Other dialects do nothing.
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Try
                    Using hk As RegistryKey = Registry.LocalMachine.CreateSubKey(ACCESS_PATH_MAX_LOCKS_PER_FILE)
                        hk.SetValue(ACCESS_OPTION_MaxLocksPerFile, Convert.ToInt32(ACCESS_OPTION_MaxLocksPerFileCheangedValue, 16), RegistryValueKind.DWord)
                    End Using
                Catch ex As Exception
                End Try
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Per riportare a default il numero max di lock per file NORMALE in access
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LockPerFileReset()
        ' Same mechanics as LockPerFileAumenta, writing the default-value constant instead; errors
        ' are ignored the same way.
        Select Case TipoDialettoSQL
            Case SqlDialetto.Access
                Try
                    Using hk As RegistryKey = Registry.LocalMachine.CreateSubKey(ACCESS_PATH_MAX_LOCKS_PER_FILE)
                        hk.SetValue(ACCESS_OPTION_MaxLocksPerFile, Convert.ToInt32(ACCESS_OPTION_MaxLocksPerFileDefaultValue, 16), RegistryValueKind.DWord)
                    End Using
                Catch ex As Exception
                End Try
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' applica la connversione del nomeCampo se è uguale al valore iniziale
    ''' nel caso non fosse uguale assume lo stesso valore
    ''' </summary>
    ''' <param name="nomeCampo"></param>
    ''' <param name="valoreiniziale"></param>
    ''' <param name="valoreFinale"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValoreSeValore(ByVal nomeCampo As String, ByVal valoreiniziale As String, valoreFinale As String)
        ' Builds IIf(campo=iniziale, finale, campo) in the current dialect; both values must
        ' already be SQL-formatted, and a NULL campo fails the equality and is returned as is.
        Return IIf(nomeCampo & "=" & valoreiniziale, valoreFinale, nomeCampo)
    End Function
    ''' <summary>
    ''' True when two ranges overlap by more than an endpoint: v1 covers v2, lies within v2, or
    ''' crosses v2's start or its end. v1=1..5 with v2=4..8 matches the third test. 1..4 with 4..8
    ''' matches none, since the crossing tests use strict comparisons, so ranges that only touch are
    ''' not counted.
    ''' </summary>
    Public Function SovrapposizioneValori(ByVal v1Begin As String, ByVal v1End As String, ByVal v2Begin As String, ByVal v2End As String)
        Return "(     " & _
                    "(" & v1Begin & " <= " & v2Begin & " AND " & v1End & " >= " & v2End & ")  " & _
                    "OR " & _
                    "(" & v1Begin & " >= " & v2Begin & " AND " & v1End & " <= " & v2End & ")  " & _
                    "OR " & _
                    "(" & v1Begin & " <  " & v2Begin & " AND " & v1End & " >  " & v2Begin & ")  " & _
                    "OR " & _
                    "(" & v1Begin & " <  " & v2End & "   AND " & v1End & " >  " & v2End & ")  " & _
                    ")"
    End Function

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' Copies the dialect and connection settings; as these fields are strings and an enum,
        ' changing a clone's properties leaves the original unchanged.
        Return MemberwiseClone()
    End Function

  
End Class
