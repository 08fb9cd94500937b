Imports System.Data.Common

Public MustInherit Class OrmTable
    ''' <summary>
    ''' Stores the optional database helper, connection and transaction. A connection or transaction
    ''' passed in here is treated as owned by the caller: SaveChanges, GetFromDatabase and Delete
    ''' then use it but never commit, close or clear it. GetFromDatabaseRelatedEntities creates
    ''' entities through Activator.CreateInstance with these three arguments, so derived entity
    ''' types need a public constructor accepting them.
    ''' </summary>
    Sub New(Optional db As OrmDb = Nothing, Optional ByVal dbConn As DbConnection = Nothing, Optional dbTrans As DbTransaction = Nothing)
        _Db = db
        _Connection = dbConn
        _Transaction = dbTrans
    End Sub

    ''' <summary>
    ''' Chooses between UPDATE and INSERT in SaveChanges. It is set to True only after a successful
    ''' save or a successful GetFromDatabase.
    ''' </summary>
    Private _EntityFromDatabase As Boolean = False
    Public Property EntityFromDatabase() As Boolean
        Get
            Return _EntityFromDatabase
        End Get
        Set(ByVal value As Boolean)
            _EntityFromDatabase = value
        End Set
    End Property

    ''' <summary>
    ''' Every database method calls into Db for new connections, value formatting, query execution
    ''' and next-key generation, so it must be set before any of them runs.
    ''' </summary>
    Private _Db As OrmDb
    Public Property Db() As OrmDb
        Get
            Return _Db
        End Get
        Set(ByVal value As OrmDb)
            _Db = value
        End Set
    End Property

    ''' <summary>
    ''' When Nothing at the start of an operation, the operation creates a connection through Db,
    ''' then closes it and sets the property back to Nothing at the end. When already set, the
    ''' connection is used and left open.
    ''' </summary>
    Private _Connection As DbConnection
    Public Property Connection() As DbConnection
        Get
            Return _Connection
        End Get
        Set(ByVal value As DbConnection)
            _Connection = value
        End Set
    End Property

    ''' <summary>
    ''' Same ownership rule as Connection. SaveChanges begins and commits a transaction only when
    ''' this is Nothing, while GetFromDatabase and Delete never begin one and simply pass along
    ''' whatever is assigned.
    ''' </summary>
    Private _Transaction As DbTransaction
    Public Property Transaction() As DbTransaction
        Get
            Return _Transaction
        End Get
        Set(ByVal value As DbTransaction)
            _Transaction = value
        End Set
    End Property

    ''' <summary>
    ''' GetFromDatabase overwrites this flag with its includeRelatedEntities argument on every
    ''' successful load, so a later load without related entities resets it to False.
    ''' </summary>
    Private _RelatedEntitiesLoaded As Boolean = False
    ''' <summary>
    ''' Indica se le entità correlate sono state caricate dal db utilizzando l'opzione includeRelatedEntities del metodo GetFromDatabase.
    ''' Alla modifica della proprietà non viene effettuata alcuna operazione lato db.
    ''' </summary>
    Public Property RelatedEntitiesLoaded() As Boolean
        Get
            Return _RelatedEntitiesLoaded
        End Get
        Set(ByVal value As Boolean)
            _RelatedEntitiesLoaded = value
        End Set
    End Property

    '----------------------------------------------------------------------------------------------------------------------------------------------------------------
    '
    '   METODI PUBBLICI
    '
    '----------------------------------------------------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Salva le modifiche all'oggetto collegato al db.
    ''' Se l'oggetto non è presente nel database viene effettuato un inserimento in caso contrario un aggiornamento.
    ''' Una volta terminata l'operazione la connessione viene chiusa
    ''' </summary>
    ''' <param name="includeRelatedEntities">Specifica se salvare le modifiche anche alle entità correlate</param>
    Overloads Sub SaveChanges(Optional includeRelatedEntities As Boolean = False)
        ' These flags record whether the caller supplied the connection and transaction. They
        ' decide below whether this call commits, rolls back, clears and closes them.
        Dim connOpened As Boolean = Connection IsNot Nothing
        Dim transOpened As Boolean = Transaction IsNot Nothing

        If Connection Is Nothing Then
            Connection = Db.GetNewConnection
        End If
        If Transaction Is Nothing Then
            ' BeginTransaction needs an open connection, so the connection from
            ' Db.GetNewConnection or from the caller must already be open.
            Transaction = Connection.BeginTransaction
        End If

        Try
            ' The choice rests only on the EntityFromDatabase flag; no query checks whether the
            ' row exists. A new entity whose key already exists in the table therefore fails on
            ' INSERT.
            If EntityFromDatabase Then
                Update()
            Else
                Insert()
            End If
            ' Related entities are saved inside the same transaction as this entity. When this
            ' call owns the transaction, a failure in any child rolls back the parent row too.
            If includeRelatedEntities Then
                SaveChangesRelatedEntities()
            End If
            ' With a caller-supplied transaction nothing is committed here; the caller decides.
            ' Nested saves of related entities rely on this, since they receive the parent's
            ' transaction.
            If Not transOpened Then
                Transaction.Commit()
            End If
            ' Set only after success, so a failed insert leaves the entity marked as new and a
            ' retry issues INSERT again.
            EntityFromDatabase = True
        Catch ex As Exception
            If Not transOpened Then
                Transaction.Rollback()
            End If
            Throw ex
        Finally
            ' Only what this call created is released. The caller's transaction and connection
            ' stay assigned for further operations.
            If Not transOpened Then
                Transaction = Nothing
            End If
            If Not connOpened Then
                Connection.Close()
                Connection = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For each property carrying OrmForeignKeyAttribute, its value is enumerated as a collection
    ''' of OrmTable children. Each child gets this entity's Db, Connection and Transaction, so its
    ''' own SaveChanges treats them as caller-supplied and neither commits nor closes them. For each
    ''' foreign key, the parent's LocalKey column value is copied into the child's ForeignKey
    ''' column, which carries a key generated by Insert just before. A collection property holding
    ''' Nothing makes the loop throw.
    ''' </summary>
    Private Sub SaveChangesRelatedEntities()
        For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0)
            Dim foreignKeys = DirectCast(propObj.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True), OrmForeignKeyAttribute())
            For Each item As OrmTable In propObj.GetValue(Me, Nothing)
                item.Db = Db
                item.Connection = Connection
                item.Transaction = Transaction
                For Each foreignKey In foreignKeys
                    ' The match compares the attribute's Name exactly, with no fallback to the
                    ' property name as in GetDbColName, so the key columns need an explicit Name.
                    ' First throws InvalidOperationException when no property matches.
                    Dim localObjectPropInfo = Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Count > 0 AndAlso _
                                                             DirectCast(x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First, OrmColumnDefinitionAttribute).Name = foreignKey.LocalKey).First
                    Dim remoteObjectPropInfo = item.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Count > 0 AndAlso _
                                                             DirectCast(x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First, OrmColumnDefinitionAttribute).Name = foreignKey.ForeignKey).First
                    SetPropertyValue(item, remoteObjectPropInfo, localObjectPropInfo.GetValue(Me, Nothing))
                Next
                ' Passing True makes the save recursive, so grandchildren are saved too, all under
                ' the same transaction.
                item.SaveChanges(True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Formats a value for the VALUES list of INSERT by picking the Db helper for the column type;
    ''' nullable and plain forms share a branch. Select Case compares Type objects exactly, so
    ''' Boolean, Decimal, enums or any other type throw NotImplementedException. Dates are handed
    ''' over as their ToString text, or Nothing.
    ''' </summary>
    Private Function SqlDatabaseFormat(val As Object, type As Type) As String
        Select Case type
            Case GetType(DateTime), GetType(DateTime?)
                Return Db.fDate(If(val Is Nothing, Nothing, val.ToString))
            Case GetType(String)
                Return Db.fStr(val)
            Case GetType(Integer), GetType(Integer?)
                Return Db.fNum(val)
            Case GetType(Long), GetType(Long?)
                Return Db.fNum(val)
            Case GetType(Double), GetType(Double?)
                Return Db.fNum(val)
            Case Else
                Throw New NotImplementedException("Tipo '" & type.ToString & "' non gestito per la memoriazzazione nel database")
        End Select
    End Function

    ''' <summary>
    ''' Same mapping as SqlDatabaseFormat except for dates, which use Db.fDateCmp. It formats values
    ''' for the SET list of Update and the WHERE clauses of GetFromDatabase,
    ''' GetFromDatabaseRelatedEntities and Delete.
    ''' </summary>
    Private Function SqlDatabaseFormatComp(val As Object, type As Type) As String
        Select Case type
            Case GetType(DateTime), GetType(DateTime?)
                Return Db.fDateCmp(If(val Is Nothing, Nothing, val.ToString))
            Case GetType(String)
                Return Db.fStr(val)
            Case GetType(Integer), GetType(Integer?)
                Return Db.fNum(val)
            Case GetType(Long), GetType(Long?)
                Return Db.fNum(val)
            Case GetType(Double), GetType(Double?)
                Return Db.fNum(val)
            Case Else
                Throw New NotImplementedException("Tipo '" & type.ToString & "' non gestito per la memoriazzazione nel database")
        End Select
    End Function

    ''' <summary>
    ''' Asks Db.ProssimoID for the next key on the current connection and transaction, then converts
    ''' it with CInt, CLng or CDbl so the value matches the column type. If the table attribute has
    ''' no name, the table name falls back to the type that declares the key property. Non-numeric
    ''' key types throw.
    ''' </summary>
    Public Overridable Function GetNextPrimaryKey(field As OrmColumnDefinitionAttribute, table As OrmTableDefinitionAttribute, p As Reflection.PropertyInfo) As Object
        Dim type As Type = GetDbColType(field, p)
        Dim tableName As String = If(Not String.IsNullOrWhiteSpace(table.Name), table.Name, p.DeclaringType.Name)
        Dim colName As String = GetDbColName(field, p)

        Select Case type
            Case GetType(Integer), GetType(Integer?)
                Return CInt(Db.ProssimoID(colName, tableName, Connection, Transaction))
            Case GetType(Long), GetType(Long?)
                Return CLng(Db.ProssimoID(colName, tableName, Connection, Transaction))
            Case GetType(Double), GetType(Double?)
                Return CDbl(Db.ProssimoID(colName, tableName, Connection, Transaction))
            Case Else
                Throw New NotImplementedException("Get Primary Key non implementato per tipi di dato diversi dai numerici")
        End Select
    End Function

    ''' <summary>
    ''' Every mapped property goes into the INSERT, Nothing values included, in the order
    ''' GetProperties returns them. The class must carry OrmTableDefinitionAttribute, otherwise
    ''' First throws before any SQL is built.
    ''' </summary>
    Private Sub Insert()
        Dim fields As String = ""
        Dim values As String = ""
        Dim classAttribute As OrmTableDefinitionAttribute = DirectCast(Me.GetType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First, OrmTableDefinitionAttribute)

        For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0)
            Dim fieldAttribute = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

            Dim val As Object = propObj.GetValue(Me, Nothing)

            'AGGIUNTA DEI CAMPI ALLA QUERY
            fields &= GetDbColName(fieldAttribute, propObj) & ","

            'SE IL CAMPO E' UNA CHIAVE PRIMARIA E IL SUO VALORE NON E' STATO SPECIFICATO OTTENGO IL VALORE DEL PROSSIMO ID SUL DB
            'SE IL CAMPO E' UNA CHIAVE PRIMARIA ED ESISTE GIA' IN TABELLA INVECE NON E' POSSIBILE FARE IL NUOVO INSERIMENTO
            If fieldAttribute.PrimaryKey AndAlso val Is Nothing Then
                ' The generated key is written back into the property before it is formatted, so
                ' the entity, and children filled later by SaveChangesRelatedEntities, hold the
                ' same key that was inserted. For example, an Integer? Id left as Nothing receives
                ' CInt of the next ID, and SetPropertyValue converts it to the nullable's Integer.
                val = GetNextPrimaryKey(CType(fieldAttribute, OrmColumnDefinitionAttribute), classAttribute, propObj)
                SetPropertyValue(Me, propObj, val)
            End If

            'AGGIUNTA DEL VALORE ALLA QUERY
            values &= SqlDatabaseFormat(val, GetDbColType(fieldAttribute, propObj)) & ","
        Next

        'RIMOZIONE ULTIMO CARATTERE APPOSIDO
        fields = fields.Substring(0, fields.Length - 1)
        ' Drops the trailing comma from both lists. A type with no mapped property gives an empty
        ' string here, and Substring(0, -1) throws ArgumentOutOfRangeException.
        values = values.Substring(0, values.Length - 1)

        'ESECUZIONE QUERY
        Db.ExecQry("INSERT INTO " & If(Not String.IsNullOrWhiteSpace(classAttribute.Name), classAttribute.Name, Me.GetType.Name) & "(" & fields & ") VALUES (" & values & ")", Connection, Transaction)
    End Sub

    ''' <summary>
    ''' Builds SET from every mapped column, key columns included, and WHERE from the key columns
    ''' joined with " AND ". The key values in WHERE are the ones currently held by the properties.
    ''' </summary>
    Private Sub Update()
        Dim _command As String = ""
        Dim _keys As String = ""
        Dim classAttribute As OrmTableDefinitionAttribute = DirectCast(Me.GetType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First, OrmTableDefinitionAttribute)

        For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0)
            Dim fieldAttribute = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

            Dim value As Object = propObj.GetValue(Me, Nothing)

            If fieldAttribute.PrimaryKey Then
                ' A key left as Nothing stops the update before any SQL runs.
                If value Is Nothing Then
                    Throw New Exception("Chiave primaria per il campo " & fieldAttribute.Name & " del tipo " & Me.GetType.ToString & " non specificata per l'aggiornamento")
                End If

                _keys &= GetDbColName(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj) & "=" & SqlDatabaseFormatComp(value, GetDbColType(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj)) & " AND "
            End If

            _command &= GetDbColName(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj) & "=" & SqlDatabaseFormatComp(value, GetDbColType(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj)) & ","
        Next

        ' Guarantees at least one key column, so the statement always has a WHERE condition.
        If _keys = "" Then
            Throw New Exception("Nessuna chiave primaria specificata per l'aggiornamento del tipo " & Me.GetType.ToString)
        End If

        _command = _command.Substring(0, _command.Length - 1)
        ' Removes "AND " and keeps the space before it. For example, "Id=5 AND " (9 characters)
        ' becomes "Id=5 " (5 characters), which is still valid SQL.
        _keys = _keys.Substring(0, _keys.Length - 4)

        Db.ExecQry("UPDATE " & GetDbTablName(classAttribute, Me.GetType) & " SET " & _command & " WHERE " & _keys, Connection, Transaction)
    End Sub

    ''' <summary>
    ''' Restituisce il tipo degli oggetti contenuti all'interno della lista
    ''' </summary>
    Public Function GetGenericListType(list As Object) As Type
        ' GetFromDatabaseRelatedEntities relies on this to learn the entity type stored in a
        ' related-entity list.
        Return GetGenericListTypeTemp(list)
    End Function

    ''' <summary>
    ''' Returns the type argument T rather than inspecting items, so an empty list still yields its
    ''' element type.
    ''' </summary>
    Public Function GetGenericListTypeTemp(Of T)(list As Collections.Generic.IList(Of T)) As Type
        Return GetType(T)
    End Function

    Public Function GetPropertyByDatabaseName(dbName As String) As Reflection.PropertyInfo
        ' A property matches when its database column name, either the attribute Name or the
        ' property name as fallback, equals dbName by ordinary string equality. First throws when
        ' nothing matches.
        Return Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso _
                                                              GetDbColName(x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First, x) = dbName).First
    End Function

    Public Function GetColumnDefinitionByDatabaseName(dbName As String) As OrmColumnDefinitionAttribute
        Return GetPropertyByDatabaseName(dbName).GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
    End Function

    ''' <summary>
    ''' Key values are read from item, while the selected columns, the table name and the assigned
    ''' values all belong to Me. Callers therefore normally pass the entity itself, as
    ''' GetFromDatabaseRelatedEntities does. No transaction is started; the current Transaction,
    ''' possibly Nothing, is passed to the query.
    ''' </summary>
    Public Sub GetFromDatabase(item As OrmTable, Optional includeRelatedEntities As Boolean = False)
        Dim connOpened As Boolean = Connection IsNot Nothing

        If Connection Is Nothing Then
            Connection = Db.GetNewConnection
        End If

        Dim _command As String = " SELECT "
        Dim _where As String = " WHERE "
        ' Only the key properties of item's type are taken here; they form the WHERE clause.
        Dim _properties = item.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso _
                                                              CType(x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First, OrmColumnDefinitionAttribute).PrimaryKey)

        'controllo se è stato specificato almeno un campo chiave per estrarre le informazioni
        If _properties.Count = 0 Then
            Throw New Exception("Non esistono chiavi primarie per estrarre l'oggetto dal database")
        End If

        Dim _attribute
        Dim _table As DataTable
        For Each propObj In _properties
            _attribute = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
            Dim val As Object = propObj.GetValue(item, Nothing)

            _where &= GetDbColName(CType(_attribute, OrmColumnDefinitionAttribute), propObj) & "=" & SqlDatabaseFormatComp(val, GetDbColType(CType(_attribute, OrmColumnDefinitionAttribute), propObj)) & " AND "
        Next

        ' Same trim as in Update: "Id=5 AND " becomes "Id=5 ".
        _where = _where.Substring(0, _where.Length - 4)

        ' _properties now holds every mapped property of Me. Both the SELECT list and the
        ' assignment loop below use this same set, so each selected column is read back into its
        ' property.
        _properties = Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0)
        For Each propObj In _properties
            Dim att = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
            _command &= GetDbColName(CType(att, OrmColumnDefinitionAttribute), propObj) & ","
        Next

        _command = _command.Substring(0, _command.Length - 1)

        _attribute = Me.GetType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First
        _table = Nothing
        Db.ExecQry(_command & " FROM " & GetDbTablName(_attribute, Me.GetType) & " " & _where, _table, Connection, Transaction)

        ' With no matching row nothing is assigned and EntityFromDatabase is unchanged. With
        ' several rows only the first is used.
        If _table.Rows.Count = 0 Then
            Throw New Exception("Entità non presente nel database")
        End If

        For Each propObj In _properties
            Dim att = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
            _command &= att.Name & ","

            ' The row is indexed by database column name, and a DBNull becomes Nothing through
            ' SetPropertyValue.
            SetPropertyValue(Me, propObj, _table.Rows(0)(GetDbColName(CType(att, OrmColumnDefinitionAttribute), propObj)))
        Next

        If includeRelatedEntities Then
            GetFromDatabaseRelatedEntities()
        End If
        Me.RelatedEntitiesLoaded = includeRelatedEntities

        If Not connOpened Then
            Connection.Close()
            Connection = Nothing
        End If

        ' Marks the entity as persisted, so a later SaveChanges issues UPDATE.
        Me.EntityFromDatabase = True
    End Sub

    ''' <summary>
    ''' Each foreign-key property is replaced by a new instance of its declared type, built with its
    ''' parameterless constructor, so earlier contents are discarded. Rows are fetched from the
    ''' element type's table, where each ForeignKey column equals this entity's LocalKey value. Each
    ''' row becomes a new entity that shares Db, Connection and Transaction with this one, is added
    ''' to the list, and then loads itself again with its own related entities, so loading follows
    ''' the relationships recursively.
    ''' </summary>
    Private Sub GetFromDatabaseRelatedEntities()
        For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0).ToList
            Dim foreignKeys = DirectCast(propObj.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True), OrmForeignKeyAttribute())

            SetPropertyValue(Me, propObj, Activator.CreateInstance(propObj.PropertyType))

            Dim listType = GetGenericListType(propObj.GetValue(Me, Nothing))
            ' The element type must carry OrmTableDefinitionAttribute; First throws otherwise.
            Dim tableAttribute = DirectCast(listType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First, OrmTableDefinitionAttribute)
            Dim fieldsAttribute As List(Of Object) = listType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0 AndAlso _
                                                              DirectCast(x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First, OrmColumnDefinitionAttribute).PrimaryKey).Select(Function(X) X.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First).ToList
            Dim _command = " SELECT "
            Dim _where = " WHERE "
            Dim fields = listType.GetProperties.First.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True)

            'COSTRUZIONE STRINGA DEI CAMPO DA ESTRARRE DAL DATABASE
            Dim selectProps = listType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0)
            Dim objAttribute
            For Each propObjArt In selectProps
                objAttribute = propObjArt.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First

                _command &= GetDbColName(CType(objAttribute, OrmColumnDefinitionAttribute), propObjArt) & ","
            Next
            _command = _command.Substring(0, _command.Length - 1)

            'COSTRUZIONE CLAUSULA 'WHERE' CON L'ESTRAPOLAZIONE DEI CAMPI NECESSARI ALLA CORRELAZIONE
            For Each fKey In foreignKeys
                Dim localObjectPropInfo = GetPropertyByDatabaseName(fKey.LocalKey)
                Dim localObjectColInfo = GetColumnDefinitionByDatabaseName(fKey.LocalKey)
                ' ForeignKey is used verbatim as the remote column name, while LocalKey is
                ' resolved to a property of this entity. For example, ForeignKey "OrderId" with
                ' LocalKey "Id" and a parent Id of 7 gives "OrderId=" followed by the formatted 7.
                _where &= fKey.ForeignKey & "=" & SqlDatabaseFormatComp(localObjectPropInfo.GetValue(Me, Nothing), GetDbColType(CType(localObjectColInfo, OrmColumnDefinitionAttribute), localObjectPropInfo)) & " AND "
            Next
            _where = _where.Substring(0, _where.Length - 4)

            'ESEGUZIONE INTERROGAZIONE AL DATABASE
            Dim table As DataTable = Nothing
            Db.ExecQry(_command & " FROM " & GetDbTablName(tableAttribute, listType) & " " & _where, table, Connection, Transaction)

            'ELABORAZIONE RISULTATI DELLA QUERY
            For Each row As DataRow In table.Rows
                Dim item = Activator.CreateInstance(listType, Db, Connection, Transaction)

                'AGGIUNGO L'ELEMENTO ALLA LISTA GENERICA CHE CONTIENE IL RIFERIMENTO ALLE ENTITA CORRELATE ALL'OGGETTO CORRENTE
                propObj.GetValue(Me, Nothing).Add(item)

                For Each col As DataColumn In table.Columns
                    ' Every returned column is one of the element type's mapped columns, so this
                    ' lookup finds its property by the same naming rule used to build the SELECT.
                    Dim remotePropInfo As System.Reflection.PropertyInfo = item.GetPropertyByDatabaseName(col.ColumnName)

                    SetPropertyValue(item, remotePropInfo, row(col.ColumnName))
                Next

                'CARICAMENTO DELLE ENTITA' CORRELATE
                item.GetFromDatabase(item, True)
            Next
        Next
    End Sub

    ''' <summary>
    ''' With cascade, children in every foreign-key collection are deleted first, depth-first, then
    ''' this entity's row. Children receive only Connection, so they do not close it. No transaction
    ''' is begun here; each DELETE runs under whatever Transaction is assigned, possibly Nothing.
    ''' </summary>
    Public Sub Delete(Optional cascade As Boolean = False)
        Dim connOpened As Boolean = Connection IsNot Nothing

        If Connection Is Nothing Then
            Connection = Db.GetNewConnection
        End If

        'ELIMINO LE ENTITA' CORRELATE
        If cascade Then
            For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmForeignKeyAttribute), True).Length > 0)
                Dim val As Object = propObj.GetValue(Me, Nothing)

                ' The collection is enumerated late-bound. An empty collection deletes nothing,
                ' while a Nothing value throws.
                For Each item In val
                    item.Connection = Connection
                    item.Delete(cascade)
                Next
            Next
        End If

        'ELIMINO L'ENTITA'
        Dim _keys As String = ""
        Dim classAttribute As OrmTableDefinitionAttribute = DirectCast(Me.GetType.GetCustomAttributes(GetType(OrmTableDefinitionAttribute), True).First, OrmTableDefinitionAttribute)

        For Each propObj In Me.GetType.GetProperties.Where(Function(x) x.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).Length > 0)
            Dim fieldAttribute = propObj.GetCustomAttributes(GetType(OrmColumnDefinitionAttribute), True).First
            Dim val As Object = propObj.GetValue(Me, Nothing)

            If fieldAttribute.PrimaryKey Then
                If val Is Nothing Then
                    Throw New Exception("Chiave primaria per il campo " & fieldAttribute.Name & " del tipo " & Me.GetType.ToString & " non specificata per l'aggiornamento")
                End If

                _keys &= GetDbColName(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj) & "=" & SqlDatabaseFormatComp(val, GetDbColType(CType(fieldAttribute, OrmColumnDefinitionAttribute), propObj)) & " AND "
            End If
        Next

        ' Guarantees at least one key column, so the DELETE always has a WHERE condition.
        If _keys = "" Then
            Throw New Exception("Nessuna chiave primaria specificata per l'eliminazione del tipo " & Me.GetType.ToString)
        End If

        ' Same four-character trim: "Id=5 AND " becomes "Id=5 ".
        _keys = _keys.Substring(0, _keys.Length - 4)
        Db.ExecQry("DELETE FROM " & GetDbTablName(classAttribute, Me.GetType) & " WHERE " & _keys, Connection, Transaction)


        ' Closes only a connection created by this call; a caller's connection stays open.
        If Not connOpened Then
            Connection.Close()
            Connection = Nothing
        End If
    End Sub

    Public Function GetDbTablName(tabl As OrmTableDefinitionAttribute, t As Type) As String
        ' An empty or whitespace attribute Name falls back to the type name. For example, a class
        ' Customer with a blank name maps to table Customer.
        Return If(String.IsNullOrWhiteSpace(tabl.Name), t.Name, tabl.Name)
    End Function

    Public Function GetDbColName(col As OrmColumnDefinitionAttribute, p As System.Reflection.PropertyInfo) As String
        ' An empty or whitespace Name falls back to the property name, the same rule
        ' GetPropertyByDatabaseName uses when mapping columns back.
        Return If(String.IsNullOrWhiteSpace(col.Name), p.Name, col.Name)
    End Function

    Public Function GetDbColType(col As OrmColumnDefinitionAttribute, p As System.Reflection.PropertyInfo) As Type
        ' ColumnType, when set, replaces the property type for value formatting and key
        ' generation. For example, a String property declared with ColumnType Integer is formatted
        ' through fNum.
        Return If(col.ColumnType Is Nothing, p.PropertyType, col.ColumnType)
    End Function

    ''' <summary>
    ''' Permette di effettuare conversioni sulla proprietà di tipo Nullable
    ''' </summary>
    Public Sub SetPropertyValue(obj As Object, p As System.Reflection.PropertyInfo, val As Object)
        ' DBNull from a DataRow becomes Nothing. For a Nullable(Of T) property any other value is
        ' converted to T with Convert.ChangeType; for example, a Decimal 3 read into an Integer?
        ' property becomes Integer 3. Non-nullable properties receive the value unconverted, so
        ' its type must already fit, or SetValue throws.
        If val IsNot Nothing Then
            If val.GetType Is GetType(DBNull) Then
                val = Nothing
            Else
                If System.Nullable.GetUnderlyingType(p.PropertyType) IsNot Nothing Then
                    val = Convert.ChangeType(val, System.Nullable.GetUnderlyingType(p.PropertyType))
                End If
            End If
        End If
        p.SetValue(obj, val, Nothing)
    End Sub
End Class
