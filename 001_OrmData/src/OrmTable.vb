''' <summary>
''' Maps subclasses onto database rows by reflection. The class attribute
''' OrmTableDefinitionAttribute names the table, properties carrying OrmColumnDefinitionAttribute
''' name the columns, and properties carrying OrmForeignKeyAttribute hold lists of child entities.
''' SaveChanges runs Insert or Update depending on EntityFromDatabase, GetFromDatabase selects a row
''' by primary key, and Delete removes it; each of these can also walk the child lists. SQL is built
''' as text from values formatted by Db and run through Db.ExecQry on the shared Connection and
''' Transaction properties. A connection or transaction set before a call belongs to the caller and
''' is left open; otherwise the call opens it and releases it before returning.
''' </summary>
Public MustInherit Class OrmTable
    Public Sub New(Optional db As OrmDb = Nothing, Optional dbConn As Common.DbConnection = Nothing, Optional dbTrans As Common.DbTransaction = Nothing)
        Me.Db = db
        Me.Connection = dbConn
        Me.Transaction = dbTrans
    End Sub

    ''' <summary>
    ''' Decides between Insert and Update in SaveChanges; it becomes True after a successful Insert
    ''' or GetFromDatabase, so a second SaveChanges on the same object updates the row instead of
    ''' inserting it again.
    ''' </summary>
    Public Property EntityFromDatabase As Boolean = False

    ''' <summary>
    ''' Supplies connections, key generation, value formatting and query execution to every method
    ''' here.
    ''' </summary>
    Public Property Db As OrmDb
    Public Property Connection As Common.DbConnection
    Public Property Transaction As Common.DbTransaction
    ''' <summary>
    ''' GetFromDatabase sets this to whatever includeRelatedEntities flag it was given.
    ''' </summary>
    Public Property RelatedEntitiesLoaded As Boolean = False

    Public Sub SaveChanges(Optional ByVal includeRelatedEntities As Boolean = False)
        ' Ownership is recorded before the fields are filled, so the Finally block releases only
        ' what this call created.
        Dim IsExternalConnection As Boolean = Not Connection Is Nothing
        Dim IsExternalTransaction As Boolean = Not Transaction Is Nothing

        If Connection Is Nothing Then Connection = Db.OttieniConnesione()
        ' If only a connection was supplied, a transaction is begun on the caller's connection and
        ' is treated as this call's own, so it is committed or rolled back here.
        If Transaction Is Nothing Then Transaction = Connection.BeginTransaction()

        Try
            If Me.EntityFromDatabase Then
                Update()
            Else
                Insert()
            End If

            ' Children are saved after the parent row, so they can copy its key even when Insert
            ' has just generated it.
            If includeRelatedEntities Then
                SaveChangesRelatedEntities()
            End If

            ' An external transaction is left for its owner; children saved below receive this
            ' transaction and therefore never commit it themselves.
            If Not IsExternalTransaction Then Transaction.Commit()
        Catch ex As Exception
            If Not IsExternalTransaction Then Transaction.Rollback()
            ' The exception is rethrown only after a rollback of the call's own transaction, so
            ' the caller still sees the failure.
            Throw ex
        Finally
            If Not IsExternalTransaction Then Transaction = Nothing
            ' Both statements after Then belong to the single-line If, so a caller's connection is
            ' neither closed nor cleared.
            If Not IsExternalConnection Then Connection.Close() : Connection = Nothing
        End Try

    End Sub

    Private Sub SaveChangesRelatedEntities()
        ' Each matching property value is enumerated as a sequence of OrmTable objects.
        Dim RelatedEntities = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0

        For Each RelatedEntitiesProperty In RelatedEntities
            Dim ForeignKeys As OrmForeignKeyAttribute() = RelatedEntitiesProperty.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True)


            ' Each child takes the parent's Db, Connection and Transaction, so its own SaveChanges
            ' sees them as external and joins the same transaction.
            For Each RelatedEntity As OrmTable In RelatedEntitiesProperty.GetValue(Me, Nothing)
                RelatedEntity.Db = Me.Db
                RelatedEntity.Connection = Me.Connection
                RelatedEntity.Transaction = Me.Transaction

                For Each fk As OrmForeignKeyAttribute In ForeignKeys
                    ' First throws InvalidOperationException if no column property has the name
                    ' given by fk.LocalKey.
                    Dim LocalProp = (From x In MyClass.GetType().GetProperties() Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Count > 0 AndAlso x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First.Name() = fk.LocalKey()).First

                    Dim ForeignProp = (From x In RelatedEntity.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Count > 0 AndAlso x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First.Name() = fk.ForeignKey()).First

                    ' Example: with LocalKey "ID", ForeignKey "PARENT_ID" and parent ID 7, the
                    ' child's PARENT_ID becomes 7 before the child is saved.
                    ForeignProp.SetValue(RelatedEntity, LocalProp.GetValue(Me, Nothing), Nothing)

                Next

                ' The recursion passes True, so the whole tree below is saved; each child picks
                ' Insert or Update from its own EntityFromDatabase.
                RelatedEntity.SaveChanges(True)
            Next
        Next
    End Sub
#Region "Converti Database"
    Private Function SqlFromDatabaseFormat(val As Object, typeSrc As System.Type, typeDest As System.Type) As Object
        ' DBNull becomes Nothing; any other value is returned as is, with no conversion to
        ' typeDest.
        If typeSrc Is GetType(DBNull) Then Return Nothing
        Return val
    End Function

    Private Function SqlDatabaseFormat(ByVal val As Object, ByVal type As Type) As String
        ' Select Case on a Type matches only exact types, so for example DateTime? and Boolean
        ' fall into Case Else and throw.
        Select Case type
            Case GetType(DateTime)
                Return Db.fDateCmp(val?.ToString())
            Case GetType(String)
                Return Db.fStr(val)
            Case GetType(Int32), GetType(Int32?)
                Return Db.fNum(val)
            Case GetType(Int64), GetType(Int64?)
                Return Db.fNum(val)
            Case GetType(Double), GetType(Double?)
                Return Db.fNum(val)
            Case Else
                Throw New NotImplementedException("Tipo '" & type.ToString() & "' non gestito per la memoriazzazione nel database")
        End Select
    End Function

    ''' <summary>
    ''' Same mapping as SqlDatabaseFormat; used for the SET and WHERE fragments of Update,
    ''' GetFromDatabase, the child query and Delete.
    ''' </summary>
    Private Function SqlDatabaseFormatComp(ByVal val As Object, ByVal type As Type) As String
        Select Case type
            Case GetType(DateTime)
                Return Db.fDateCmp(val?.ToString())
            Case GetType(String)
                Return Db.fStr(val)
            Case GetType(Int32), GetType(Int32?)
                Return Db.fNum(val)
            Case GetType(Int64), GetType(Int64?)
                Return Db.fNum(val)
            Case GetType(Double), GetType(Double?)
                Return Db.fNum(val)
            Case Else
                Throw New NotImplementedException("Tipo '" & type.ToString() & "' non gestito per la memoriazzazione nel database")
        End Select
    End Function
#End Region


    ''' <summary>
    ''' Called by Insert only when a primary key property holds Nothing; the value returned by
    ''' Db.ProssimoID is converted to the declared ColumnType so SetValue accepts it.
    ''' </summary>
    Public Overridable Function GetNextPrimaryKey(field As OrmColumnDefinitionAttribute, ByVal table As OrmTableDefinitionAttribute) As Object
        Select Case field.ColumnType()
            Case GetType(Int32)
                Return CInt(Db.ProssimoID(field.Name(), table.Name(), Connection, Transaction))
            Case GetType(Int64)
                Return CLng(Db.ProssimoID(field.Name(), table.Name(), Connection, Transaction))
            Case GetType(Double)
                Return CDbl(Db.ProssimoID(field.Name(), table.Name(), Connection, Transaction))
            Case Else
                Throw New NotImplementedException("Get Primary Key non implementato per tipi di dato diversi dai numerici")
        End Select
    End Function

    Private Sub Insert()
        Dim Fields As String = ""
        Dim Vals As String = ""
        ' First throws if the subclass has no OrmTableDefinitionAttribute.
        Dim tdAtt As OrmTableDefinitionAttribute = Me.GetType().GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First
        Dim cdAtt As Object

        ' The same property order drives both Fields and Vals, which keeps each column aligned
        ' with its value.
        Dim Columns = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0

        For Each col As Reflection.PropertyInfo In Columns
            cdAtt = col.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

            Dim value As Object = col.GetValue(Me, Nothing)
            Fields &= cdAtt.Name & ","

            ' A boxed value type such as an Integer 0 is never Nothing, so a key is generated only
            ' for nullable or reference-typed key properties.
            If cdAtt.PrimaryKey AndAlso value Is Nothing Then
                value = Me.GetNextPrimaryKey(cdAtt, tdAtt)
                ' The new key is written back so the caller and SaveChangesRelatedEntities can
                ' read it.
                col.SetValue(Me, value, Nothing)
            End If

            Vals &= SqlDatabaseFormat(value, cdAtt.ColumnType) & ","
        Next

        ' Removes the trailing comma; with no column properties Substring(0, -1) throws
        ' ArgumentOutOfRangeException.
        Fields = Fields.Substring(0, Fields.Length - 1)
        Vals = Vals.Substring(0, Vals.Length - 1)

        Db.ExecQry("INSERT INTO " & tdAtt.Name & "(" & Fields & ") VALUES (" & Vals & ")", Connection, Transaction)
        EntityFromDatabase = True
    End Sub

    Private Sub Update()
        Dim Vals As String = ""
        Dim Where As String = ""
        Dim tdAtt As OrmTableDefinitionAttribute = Me.GetType().GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First
        Dim cdAtt As Object

        Dim Columns = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0

        For Each col As Reflection.PropertyInfo In Columns
            cdAtt = col.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

            Dim value As Object = col.GetValue(Me, Nothing)

            ' Key columns appear both in the WHERE clause and in the SET list.
            If cdAtt.PrimaryKey() Then
                If value Is Nothing Then Throw New Exception("Chiave primaria per il campo " & cdAtt.Name & " del tipo " & Me.GetType().ToString() & " non specificata per l'aggiornamento")
                Where &= cdAtt.Name & "=" & SqlDatabaseFormatComp(value, cdAtt.ColumnType) & " AND "
            End If

            Vals &= cdAtt.Name & "=" & SqlDatabaseFormatComp(value, cdAtt.ColumnType) & ","
        Next

        ' An empty Where means that no column is marked as primary key.
        If Where = "" Then Throw New Exception("Nessuna chiave primaria specificata per l'aggiornamento del tipo " & Me.GetType().ToString())

        Vals = Vals.Substring(0, Vals.Length - 1)
        ' Cutting four characters removes "AND" from the trailing " AND ", so "A=x AND B=y AND "
        ' becomes "A=x AND B=y ".
        Where = Where.Substring(0, Where.Length - 4)

        Db.ExecQry("UPDATE " & tdAtt.Name & " SET " & Vals & " WHERE " & Where, Connection, Transaction)
    End Sub

    ''' <summary>
    ''' GetFromDatabaseRelatedEntities uses this to obtain the element type T of a child list
    ''' property.
    ''' </summary>
    Public Function GetGenericListType(ByVal list As Object) As Type
        Return GetGenericListTypeTemp(list)
    End Function

    Public Function GetGenericListTypeTemp(Of T)(ByVal list As IList(Of T)) As Type
        Return GetType(T)
    End Function

    Public Function GetPropertyByDatabaseName(ByVal dbName As String) As Reflection.PropertyInfo
        ' Matches the column name by exact, case-sensitive string equality; First throws if there
        ' is no match.
        Return (From x In Me.GetType.GetProperties() Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First.Name() = dbName).First
    End Function

    Public Function GetColumnDefinitionByDatabaseName(ByVal dbName As String) As OrmColumnDefinitionAttribute
        Return GetPropertyByDatabaseName(dbName).GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
    End Function


    Public Sub GetFromDatabase(ByVal item As OrmTable, Optional ByVal includeRelatedEntities As Boolean = False)
        Dim IsExternalConnection As Boolean = Not Connection Is Nothing
        ' No transaction is started here; whatever the Transaction property holds, possibly
        ' Nothing, goes to ExecQry.
        If Connection Is Nothing Then Connection = Db.OttieniConnesione()


        Try
            Dim Columns As String = " SELECT "
            Dim Where As String = " WHERE "

            Dim Keys = From x In item.GetType.GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First.PrimaryKey()

            'La definizione dello schema dell'oggetto deve necessariamente contenere 
            'almeno una primary key
            If Keys.Count = 0 Then Throw New Exception("Non esistono chiavi primarie per estrarre l'oggetto dal database")

            'recupero gli attributi per definire la query
            For Each key As Reflection.PropertyInfo In Keys
                Dim cdAtt = key.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
                Dim value = key.GetValue(item, Nothing)

                Where &= cdAtt.Name() & "=" & SqlDatabaseFormatComp(value, cdAtt.ColumnType()) & " AND "

            Next
            Where = Where.Substring(0, Where.Length - 4)

            Dim ColumnProperties = From x In Me.GetType.GetProperties() Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0

            For Each cc As Reflection.PropertyInfo In ColumnProperties
                Dim cdAtt = cc.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

                Columns &= cdAtt.Name() & ","
            Next

            Columns = Columns.Substring(0, Columns.Length - 1)

            Dim tdAtt As Object
            tdAtt = Me.GetType().GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First

            Dim dt As DataTable = Nothing

            ' ExecQry is expected to fill dt, which is then read directly.
            Db.ExecQry(Columns & " FROM " & tdAtt.Name & " " & Where, dt, Connection, Transaction)

            ' Only the first returned row is used.
            If dt.Rows.Count = 0 Then Throw New Exception("Entità non presente nel database")

            For Each cc As Reflection.PropertyInfo In ColumnProperties
                Dim cdAtt = cc.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

                Columns &= cdAtt.Name() & ","

                ' A DBNull becomes Nothing, which PropertyInfo.SetValue turns into the type's
                ' default when the property is a non-nullable value type.
                cc.SetValue(Me, SqlFromDatabaseFormat(dt.Rows(0).Item(cdAtt.Name()), dt.Rows(0).Item(cdAtt.Name()).GetType(), cc.PropertyType()), Nothing)
            Next

            ' Children are loaded while the connection is still open, and they reuse it.
            If includeRelatedEntities Then Me.GetFromDatabaseRelatedEntities()

            Me.RelatedEntitiesLoaded = includeRelatedEntities

        Finally
            ' EntityFromDatabase is set only after the Try block finishes without an exception.
            If Not IsExternalConnection Then Connection.Close() : Connection = Nothing
        End Try

        EntityFromDatabase = True
    End Sub

    ''' <summary>
    ''' For each foreign-key list property, a fresh list is created, the children's primary keys are
    ''' selected where their foreign columns equal this entity's local key values, and each child is
    ''' then fully loaded.
    ''' </summary>
    Private Sub GetFromDatabaseRelatedEntities()
        Dim RelatedEntities = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0

        Dim Columns As String = " SELECT "
        Dim Where As String = " WHERE "


        For Each RelatedEntitiesProperty In RelatedEntities
            Dim ForeignKeys As OrmForeignKeyAttribute() = RelatedEntitiesProperty.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True)

            ' Replaces any existing list; the property type must be creatable by
            ' Activator.CreateInstance without arguments.
            RelatedEntitiesProperty.SetValue(Me, Activator.CreateInstance(RelatedEntitiesProperty.PropertyType), Nothing)

            Dim item = RelatedEntitiesProperty.GetValue(Me, Nothing)

            Dim RelatedEntityType = GetGenericListType(item)
            Dim tdAtt As OrmTableDefinitionAttribute = RelatedEntityType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First

            ' Only primary key columns are selected here; the remaining columns are filled when
            ' GetFromDatabase runs on each child.
            Dim cols = From x In RelatedEntityType.GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First.PrimaryKey() Select x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

            Columns = " SELECT "
            Where = " WHERE "

            For Each a In cols
                Columns &= a.Name() & ","
            Next

            Columns = Columns.Substring(0, Columns.Length - 1)

            For Each fk As OrmForeignKeyAttribute In ForeignKeys
                Dim LocalProp = Me.GetPropertyByDatabaseName(fk.LocalKey)
                Dim ColDefLocalFk = Me.GetColumnDefinitionByDatabaseName(fk.LocalKey)

                Where &= fk.ForeignKey & "=" & Me.SqlDatabaseFormatComp(LocalProp.GetValue(Me, Nothing), ColDefLocalFk.ColumnType) & " AND "
            Next

            Where = Where.Substring(0, Where.Length - 4)

            Dim dt As DataTable = Nothing

            Db.ExecQry(Columns & " FROM " & tdAtt.Name & " " & Where, dt, Connection, Transaction)

            For Each dr As DataRow In dt.Rows
                ' The child type needs a constructor taking (OrmDb, DbConnection, DbTransaction);
                ' because it receives this connection, the child treats the connection as external
                ' and does not close it.
                Dim RelatedEntity = Activator.CreateInstance(RelatedEntityType, Db, Connection, Transaction)

                ' Add is called late-bound on the list that was just created.
                RelatedEntitiesProperty.GetValue(Me, Nothing).Add(RelatedEntity)

                For Each dc As DataColumn In dt.Columns
                    ' Works because the query selected only columns that the child type declares
                    ' as key properties.
                    Dim ColumnProp As Reflection.PropertyInfo = RelatedEntity.GetPropertyByDatabaseName(dc.ColumnName)

                    ColumnProp.SetValue(RelatedEntity, dr.Item(dc.ColumnName), Nothing)
                    SqlFromDatabaseFormat(dr.Item(dc.ColumnName), dr.Item(dc.ColumnName).GetType(), ColumnProp.PropertyType)

                Next


                ' The child loads all its columns and recurses into its own related entities.
                RelatedEntity.GetFromDatabase(RelatedEntity, True)

            Next

        Next

    End Sub

    Public Sub Delete(Optional ByVal cascade As Boolean = False)
        Dim IsExternalConnection As Boolean = Not Connection Is Nothing
        If Connection Is Nothing Then Connection = Db.OttieniConnesione()

        Try
            ' Children are deleted first, so rows that point at this entity are gone before its
            ' own DELETE runs.
            If cascade Then
                Dim RelatedEntities = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0

                For Each RelatedEntitiesProperty In RelatedEntities
                    For Each RelatedEntity In RelatedEntitiesProperty.GetValue(Me, Nothing)
                        ' Only the connection is handed down; each child keeps whatever is already
                        ' in its own Transaction property.
                        RelatedEntity.Connection = Connection
                        RelatedEntity.Delete(cascade)
                    Next
                Next
            End If

            Dim Where = ""

            Dim tdAtt As OrmTableDefinitionAttribute = Me.GetType().GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First
            Dim cdAtt As Object

            Dim Columns = From x In Me.GetType().GetProperties Where x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0

            For Each col As Reflection.PropertyInfo In Columns
                cdAtt = col.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

                Dim value As Object = col.GetValue(Me, Nothing)

                ' Only primary key columns make up the WHERE clause; other columns are read but
                ' ignored.
                If cdAtt.PrimaryKey() Then
                    If value Is Nothing Then Throw New Exception("Chiave primaria per il campo " & cdAtt.Name & " del tipo " & Me.GetType().ToString() & " non specificata per l'aggiornamento")
                    Where &= cdAtt.Name & "=" & SqlDatabaseFormatComp(value, cdAtt.ColumnType) & " AND "
                End If
            Next

            If Where = "" Then Throw New Exception("Nessuna chiave primaria specificata per l'eliminazione del tipo " & Me.GetType().ToString())

            ' Trims the trailing "AND" in the same way as Update, leaving one trailing space
            ' before the query is sent.
            Where = Where.Substring(0, Where.Length - 4)

            Db.ExecQry("DELETE FROM " & tdAtt.Name & " WHERE " & Where, Connection, Transaction)

        Finally
            If Not IsExternalConnection Then Connection.Close() : Connection = Nothing
        End Try
    End Sub

End Class
