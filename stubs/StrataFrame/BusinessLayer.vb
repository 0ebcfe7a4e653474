' Stand-in for the MicroFour StrataFrame application framework, which no package registry serves:
' the base class of the business objects. It holds the object's rows in a DataTable, adds rows and
' checks their rules, and fills and saves them through the database stand-in (MariaDB, reached with
' MySqlConnector; connection string in the environment variable FENLABEX_CONNECTION).

Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports MicroFour.StrataFrame.Data
Imports MySqlConnector

Namespace MicroFour.StrataFrame.Business

    Public Delegate Sub CheckRulesEventHandler(ByVal e As CheckRulesEventArgs)
    Public Delegate Sub SetDefaultValuesEventHandler()
    Public Delegate Sub BeforeAddNewEventHandler(ByVal e As BeforeAddNewEventArgs)
    Public Delegate Sub AfterAddNewEventHandler(ByVal e As EventArgs)
    Public Delegate Sub BeforeSaveEventHandler(ByVal e As BeforeSaveUndoEventArgs)
    Public Delegate Sub BeforeDeleteEventHandler(ByVal e As BeforeDeleteEventArgs)
    Public Delegate Sub AfterDeleteEventHandler(ByVal e As AfterDeleteEventArgs)

    Public Class BusinessLayer
        Inherits Component

        Public Const DefaultConnection As String = "Server=127.0.0.1;Port=3306;User ID=fenlabex;Password=fenlabex;Database=dbo;Allow User Variables=true"
        Private Shared ReadOnly NullDate As New DateTime(1800, 1, 1)

        Private _table As DataTable
        Private _view As DataView
        Private _index As Integer = -1
        Private _sort As String = ""
        Private ReadOnly _brokenRules As New List(Of String)
        Private ReadOnly _handlers As New Dictionary(Of String, [Delegate])
        Private _requiredFields As New RequiredFieldsCollection

        Public Event CheckRulesOnCurrentRow As CheckRulesEventHandler
        Public Event SetDefaultValues As SetDefaultValuesEventHandler
        Public Event BeforeAddNew As BeforeAddNewEventHandler
        Public Event AfterAddNew As AfterAddNewEventHandler
        Public Event BeforeSave As BeforeSaveEventHandler
        Public Event BeforeDelete As BeforeDeleteEventHandler
        Public Event AfterDelete As AfterDeleteEventHandler

        Public Sub New()
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        End Sub

#Region " Description (overridden by each business object) "

        Public Overridable Property RequiredFields As RequiredFieldsCollection
            Get
                Return _requiredFields
            End Get
            Set(ByVal value As RequiredFieldsCollection)
                _requiredFields = value
            End Set
        End Property

        Public Overridable Property ParentRelationship As IBusinessParentRelationship

        Protected Overridable ReadOnly Property AllFieldNames As String
            Get
                Return "*"
            End Get
        End Property

        Public Overridable ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable ReadOnly Property TableName As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable ReadOnly Property TableSchema As String
            Get
                Return ""
            End Get
        End Property

        Public Overridable ReadOnly Property PrimaryKeyFields As String()
            Get
                Return New String() {}
            End Get
        End Property

        Public Overridable ReadOnly Property AllFieldsList As List(Of String)
            Get
                Return New List(Of String)
            End Get
        End Property

        Public Overridable ReadOnly Property FieldDbTypes As Dictionary(Of String, DbType)
            Get
                Return New Dictionary(Of String, DbType)
            End Get
        End Property

        Public Overridable ReadOnly Property FieldEnums As BusinessLayerFieldEnumDictionary
            Get
                Return New BusinessLayerFieldEnumDictionary
            End Get
        End Property

        Public Overridable ReadOnly Property FieldLengths As Dictionary(Of String, Integer)
            Get
                Return New Dictionary(Of String, Integer)
            End Get
        End Property

        Public Overridable ReadOnly Property FieldNativeDbTypes As Dictionary(Of String, Integer)
            Get
                Return New Dictionary(Of String, Integer)
            End Get
        End Property

        Public Overridable ReadOnly Property FieldPermissionKeys As Dictionary(Of String, String)
            Get
                Return New Dictionary(Of String, String)
            End Get
        End Property

        Protected Overridable ReadOnly Property PropertyDescriptors As PropertyDescriptorDictionary
            Get
                Return New PropertyDescriptorDictionary
            End Get
        End Property

        Protected Overridable ReadOnly Property AreCustomDescriptorsEvaluated As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overridable Function CreateTableSchema() As DataColumn()
            Return New DataColumn() {}
        End Function

        Public Overridable Function GetFieldEnumType() As Type
            Return Nothing
        End Function

        Protected Overridable Function CreateNewFieldSecurityEventArgs(ByVal Field As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As Security.PermissionInfo) As CheckFieldSecurityEventArgsBase
            Return Nothing
        End Function

        ''' <summary>
        ''' The body is empty, so no field-security check is ever raised. StrataFrame raises the
        ''' CheckFieldSecurity event from this method.
        ''' </summary>
        Protected Overridable Sub OnCheckFieldSecurity(ByVal e As CheckFieldSecurityEventArgsBase)
        End Sub

        Protected Overridable Function GetCustomBindablePropertyDescriptors() As FieldPropertyDescriptor()
            Return New FieldPropertyDescriptor() {}
        End Function

        Public Property PrimaryKeyIsAutoIncremented As Boolean
        Public Property PrimaryKeyIsUpdatable As Boolean
        Public Property AllowNullValuesOnNewRow As Boolean

#End Region

#Region " Rows "

        ''' <summary>The object's rows, with the columns of CreateTableSchema.</summary>
        Public ReadOnly Property CurrentDataTable As DataTable
            Get
                If _table Is Nothing Then SetTable(NewTable())
                Return _table
            End Get
        End Property

        Public ReadOnly Property CurrentView As DataView
            Get
                Dim t = CurrentDataTable
                Return _view
            End Get
        End Property

        Public ReadOnly Property CurrentRow As DataRow
            Get
                If _index < 0 OrElse _index >= CurrentView.Count Then Return Nothing
                Return _view(_index).Row
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return CurrentView.Count
            End Get
        End Property

        Public Property CurrentRowIndex As Integer
            Get
                Return _index
            End Get
            Set(ByVal value As Integer)
                _index = value
            End Set
        End Property

        ''' <summary>The order of the rows, as a DataView sort ("Description", "Date DESC").</summary>
        Public Property Sort As String
            Get
                Return _sort
            End Get
            Set(ByVal value As String)
                Dim row = CurrentRow
                _sort = If(value, "")
                CurrentView.Sort = _sort
                MoveTo(row)
            End Set
        End Property

        Public ReadOnly Property IsDirty As Boolean
            Get
                Return CurrentDataTable.GetChanges() IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property EditingState As BusinessEditingState
            Get
                Dim row = CurrentRow
                If row Is Nothing Then Return BusinessEditingState.Idle
                Select Case row.RowState
                    Case DataRowState.Added : Return BusinessEditingState.Adding
                    Case DataRowState.Modified : Return BusinessEditingState.Editing
                    Case Else : Return BusinessEditingState.Idle
                End Select
            End Get
        End Property

        Public ReadOnly Property BrokenRules As IList(Of String)
            Get
                Return _brokenRules
            End Get
        End Property

        Private Function NewTable() As DataTable
            Dim t As New DataTable(TableName.Trim("["c, "]"c))
            t.Columns.AddRange(CreateTableSchema())
            Return t
        End Function

        Private Sub SetTable(ByVal t As DataTable)
            _table = t
            _view = New DataView(t) With {.Sort = _sort}
            _index = If(_view.Count > 0, 0, -1)
        End Sub

        Private Sub MoveTo(ByVal row As DataRow)
            _index = -1
            For i = 0 To _view.Count - 1
                If _view(i).Row Is row Then _index = i
            Next
            If _index < 0 AndAlso _view.Count > 0 Then _index = 0
        End Sub

        Public Sub MoveFirst()
            _index = If(Count > 0, 0, -1)
        End Sub

        Public Function MoveNext() As Boolean
            If _index + 1 >= Count Then Return False
            _index += 1
            Return True
        End Function

        ''' <summary>Adds a row and makes it current: BeforeAddNew, the row, SetDefaultValues, AfterAddNew.</summary>
        Public Sub NewRow()
            Dim before As New BeforeAddNewEventArgs
            RaiseEvent BeforeAddNew(before)
            If before.Cancel Then Return
            Dim row = CurrentDataTable.NewRow()
            If Not AllowNullValuesOnNewRow Then
                For Each col As DataColumn In _table.Columns
                    row(col) = EmptyValue(col.DataType)
                Next
            End If
            _table.Rows.Add(row)
            MoveTo(row)
            RaiseEvent SetDefaultValues()
            RaiseEvent AfterAddNew(EventArgs.Empty)
        End Sub

        Public Sub Add()
            NewRow()
        End Sub

        Private Shared Function EmptyValue(ByVal type As Type) As Object
            If type Is GetType(String) Then Return ""
            If type Is GetType(DateTime) Then Return NullDate
            If type Is GetType(Boolean) Then Return False
            If type Is GetType(Guid) Then Return Guid.Empty
            If type.IsValueType Then Return Activator.CreateInstance(type)
            Return DBNull.Value
        End Function

        ''' <summary>Marks the current row deleted; Save removes it from the database.</summary>
        Public Sub DeleteCurrentRow()
            ' Only the DataRow is marked deleted here, and nothing reaches the database until
            ' Save. StrataFrame's parameterless DeleteCurrentRow removes the record from the data
            ' source straight away.
            Dim before As New BeforeDeleteEventArgs
            RaiseEvent BeforeDelete(before)
            If before.Cancel OrElse CurrentRow Is Nothing Then Return
            CurrentRow.Delete()
            _index = Math.Min(_index, Count - 1)
            RaiseEvent AfterDelete(New AfterDeleteEventArgs)
        End Sub

        Public Sub RejectChanges()
            CurrentDataTable.RejectChanges()
            _index = Math.Min(Math.Max(_index, 0), Count - 1)
        End Sub

        ''' <summary>Replaces the object's rows with a copy of the given table's rows, as unchanged rows.</summary>
        Public Sub CopyDataFrom(ByVal source As DataTable)
            Dim t = NewTable()
            t.Merge(source, False, MissingSchemaAction.Add)
            t.AcceptChanges()
            SetTable(t)
        End Sub

        ''' <summary>Moves to the row with the given primary key values; True when found.</summary>
        Public Function SeekToPrimaryKey(ByVal ParamArray keys As Object()) As Boolean
            If keys.Length = 1 AndAlso TypeOf keys(0) Is Array Then keys = CType(keys(0), Array).Cast(Of Object).ToArray()
            For i = 0 To Count - 1
                Dim row = _view(i).Row
                Dim found = True
                For k = 0 To PrimaryKeyFields.Length - 1
                    If Not String.Equals(CStr(If(row(PrimaryKeyFields(k)), "")).TrimEnd(), CStr(If(keys(k), "")).TrimEnd(), StringComparison.OrdinalIgnoreCase) Then found = False
                Next
                If found Then
                    _index = i
                    Return True
                End If
            Next
            Return False
        End Function

#End Region

#Region " Rules "

        Protected Sub AddBrokenRule(ByVal field As System.Enum, ByVal message As String)
            AddBrokenRule(field.ToString(), message)
        End Sub

        Protected Sub AddBrokenRule(ByVal fieldName As String, ByVal message As String)
            _brokenRules.Add(fieldName & ": " & message)
        End Sub

        ''' <summary>
        ''' The key itself is stored as the message text. StrataFrame instead looks the key up in
        ''' its localization data and records the translated message.
        ''' </summary>
        Protected Sub AddBrokenRuleByKey(ByVal field As System.Enum, ByVal messageKey As String)
            AddBrokenRule(field.ToString(), messageKey)
        End Sub

        Protected Sub AddBrokenRuleByKey(ByVal fieldName As String, ByVal messageKey As String)
            AddBrokenRule(fieldName, messageKey)
        End Sub

        ''' <summary>Checks the required fields, then the object's own rules, on every added or changed row.</summary>
        Private Function CheckRulesOnChangedRows() As Boolean
            _brokenRules.Clear()
            Dim current = CurrentRow
            For i = 0 To Count - 1
                Dim row = _view(i).Row
                If row.RowState <> DataRowState.Added AndAlso row.RowState <> DataRowState.Modified Then Continue For
                _index = i
                For Each req In RequiredFields
                    Dim value = If(row.Table.Columns.Contains(req.FieldName), row(req.FieldName), DBNull.Value)
                    If IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Trim() = "") Then AddBrokenRule(req.FieldName, "is required")
                Next
                RaiseEvent CheckRulesOnCurrentRow(New CheckRulesEventArgs)
            Next
            MoveTo(current)
            Return _brokenRules.Count = 0
        End Function

#End Region

#Region " Event store "

        Protected Sub AddEventHandler(ByVal key As String, ByVal handler As [Delegate])
            Dim existing As [Delegate] = Nothing
            _handlers.TryGetValue(key, existing)
            _handlers(key) = [Delegate].Combine(existing, handler)
        End Sub

        Protected Sub RemoveEventHandler(ByVal key As String, ByVal handler As [Delegate])
            Dim existing As [Delegate] = Nothing
            If _handlers.TryGetValue(key, existing) Then _handlers(key) = [Delegate].Remove(existing, handler)
        End Sub

        Protected Function GetEventHandler(ByVal key As String) As [Delegate]
            Dim existing As [Delegate] = Nothing
            _handlers.TryGetValue(key, existing)
            Return existing
        End Function

#End Region

#Region " Database "

        Private Shared Function OpenConnection() As MySqlConnection
            Dim cs = Environment.GetEnvironmentVariable("FENLABEX_CONNECTION")
            Dim cn As New MySqlConnection(If(String.IsNullOrEmpty(cs), DefaultConnection, cs))
            cn.Open()
            Return cn
        End Function

        ''' <summary>The schema-qualified name of the object's table: [schema].[table].</summary>
        Private ReadOnly Property QualifiedTableName As String
            Get
                Return "[" & If(TableSchema = "", "dbo", TableSchema.Trim("["c, "]"c)) & "].[" & TableName.Trim("["c, "]"c) & "]"
            End Get
        End Property

        ''' <summary>Rewrites the SQL Server statement forms that MariaDB lacks into MariaDB's own form.</summary>
        Private Shared Function ToMariaDb(ByVal sql As String) As String
            ' UPDATE a SET ... FROM t AS a JOIN ... [WHERE ...]  ->  UPDATE t AS a JOIN ... SET ... [WHERE ...]
            Dim m = Regex.Match(sql, "^\s*UPDATE\s+(?<alias>\S+)\s+SET\s+(?<set>.+?)\s+FROM\s+(?<from>.+?)(?<where>\s+WHERE\s+.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then Return "UPDATE " & m.Groups("from").Value & " SET " & m.Groups("set").Value & m.Groups("where").Value
            Return sql
        End Function

        Private Shared Function NewCommand(ByVal cn As MySqlConnection, ByVal sql As String) As MySqlCommand
            Return New MySqlCommand(ToMariaDb(sql), cn)
        End Function

        ''' <summary>
        ''' Fills the object's rows: a full statement runs as it is, a bare name runs as a stored
        ''' procedure, any other text is a condition on the object's own table.
        ''' </summary>
        Public Sub FillDataTable(ByVal text As String)
            ' StrataFrame runs the given string as the command text as it is. This stub also turns
            ' a bare name into a stored procedure CALL and any other text into a condition on the
            ' object's own table.
            Dim sql = If(text, "").Trim()
            If Regex.IsMatch(sql, "^(SELECT|WITH|CALL)\b", RegexOptions.IgnoreCase) Then
                ' a statement
            ElseIf Regex.IsMatch(sql, "^[\w\[\]]+(\.[\w\[\]]+)*$") Then
                sql = "CALL " & sql & "()"
            ElseIf sql = "" OrElse sql.StartsWith("WHERE", StringComparison.OrdinalIgnoreCase) Then
                sql = "SELECT * FROM " & QualifiedTableName & " " & sql
            Else
                sql = "SELECT * FROM " & QualifiedTableName & " WHERE " & sql
            End If
            Using cn = OpenConnection(), cmd = NewCommand(cn, sql)
                Load(cmd)
            End Using
        End Sub

        ''' <summary>Fills the object's rows from a command's text and parameters.</summary>
        Public Sub FillDataTable(ByVal command As DbCommand)
            Using cn = OpenConnection(), cmd = NewCommand(cn, command.CommandText)
                For Each p As DbParameter In command.Parameters
                    cmd.Parameters.AddWithValue(p.ParameterName, If(p.Value, DBNull.Value))
                Next
                Load(cmd)
            End Using
        End Sub

        Private Sub Load(ByVal cmd As MySqlCommand)
            Dim t = NewTable()
            Using reader = cmd.ExecuteReader()
                t.Load(reader)
            End Using
            ' new rows keep key 0 until the database numbers them, so the key is not held unique
            t.Constraints.Clear()
            t.AcceptChanges()
            SetTable(t)
        End Sub

        Public Function ExecuteNonQuery(ByVal sql As String) As Integer
            Using cn = OpenConnection(), cmd = NewCommand(cn, sql)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>The rows of the object's table with the given primary key values, leaving the object as it is.</summary>
        Public Function GetByPrimaryKey(ByVal ParamArray keys As Object()) As DataTable
            If keys.Length = 1 AndAlso TypeOf keys(0) Is Array Then keys = CType(keys(0), Array).Cast(Of Object).ToArray()
            Dim where = String.Join(" AND ", PrimaryKeyFields.Select(Function(f, i) "[" & f & "] = @k" & i))
            Dim t = NewTable()
            Using cn = OpenConnection(), cmd = NewCommand(cn, "SELECT * FROM " & QualifiedTableName & " WHERE " & where)
                For i = 0 To keys.Length - 1
                    cmd.Parameters.AddWithValue("@k" & i, keys(i))
                Next
                Using reader = cmd.ExecuteReader()
                    t.Load(reader)
                End Using
            End Using
            Return t
        End Function

        Public Overridable Function Save() As SaveUndoResult
            Return Save(False)
        End Function

        Public Overridable Function Save(ByVal Transactional As Boolean) As SaveUndoResult
            Return Save(Transactional, "")
        End Function

        ''' <summary>
        ''' Checks the rules, raises BeforeSave, then writes every added, changed and deleted row
        ''' to the object's table and accepts the changes.
        ''' </summary>
        Public Overridable Function Save(ByVal Transactional As Boolean, ByVal TransactionKey As String) As SaveUndoResult
            ' Transactional and TransactionKey are ignored here, so each save runs in its own
            ' transaction on a fresh connection. In StrataFrame, Transactional False writes
            ' without a transaction, and a TransactionKey joins the shared transaction started
            ' under that key.
            If Not CheckRulesOnChangedRows() Then Return SaveUndoResult.Fail
            Dim before As New BeforeSaveUndoEventArgs
            RaiseEvent BeforeSave(before)
            If before.Cancel Then Return SaveUndoResult.Fail
            Dim fields = If(AllFieldsList.Count > 0, AllFieldsList, CreateTableSchema().Select(Function(c) c.ColumnName).ToList()).Where(Function(f) CurrentDataTable.Columns.Contains(f)).ToList()
            Dim keys = PrimaryKeyFields
            Using cn = OpenConnection(), tx = cn.BeginTransaction()
                For Each row As DataRow In _table.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                    Dim cmd = NewCommand(cn, "")
                    cmd.Transaction = tx
                    Dim keyCondition = String.Join(" AND ", keys.Select(Function(k, i) "[" & k & "] = @k" & i))
                    For i = 0 To keys.Length - 1
                        cmd.Parameters.AddWithValue("@k" & i, row(keys(i), If(row.RowState = DataRowState.Added, DataRowVersion.Current, DataRowVersion.Original)))
                    Next
                    Select Case row.RowState
                        Case DataRowState.Added
                            Dim cols = fields.Where(Function(f) Not (PrimaryKeyIsAutoIncremented AndAlso keys.Contains(f))).ToList()
                            cmd.CommandText = "INSERT INTO " & QualifiedTableName & " (" & String.Join(", ", cols.Select(Function(f) "[" & f & "]")) & ") VALUES (" & String.Join(", ", cols.Select(Function(f, i) "@v" & i)) & ")"
                            AddValues(cmd, row, cols)
                            cmd.ExecuteNonQuery()
                            ' the key that the database numbered (left out, or sent as 0 to an AUTO_INCREMENT column)
                            If keys.Length = 1 AndAlso cmd.LastInsertedId > 0 Then row(keys(0)) = cmd.LastInsertedId
                        Case DataRowState.Modified
                            ' only the columns whose value the row changed, so columns a list did not load stay as they are
                            Dim cols = fields.Where(Function(f) (PrimaryKeyIsUpdatable OrElse Not keys.Contains(f)) AndAlso Not row(f, DataRowVersion.Original).Equals(row(f))).ToList()
                            If cols.Count = 0 Then Continue For
                            cmd.CommandText = "UPDATE " & QualifiedTableName & " SET " & String.Join(", ", cols.Select(Function(f, i) "[" & f & "] = @v" & i)) & " WHERE " & keyCondition
                            AddValues(cmd, row, cols)
                            cmd.ExecuteNonQuery()
                        Case DataRowState.Deleted
                            cmd.CommandText = "DELETE FROM " & QualifiedTableName & " WHERE " & keyCondition
                            cmd.ExecuteNonQuery()
                    End Select
                Next
                tx.Commit()
            End Using
            Dim current = CurrentRow
            _table.AcceptChanges()
            MoveTo(current)
            Return SaveUndoResult.Success
        End Function

        Private Shared Sub AddValues(ByVal cmd As MySqlCommand, ByVal row As DataRow, ByVal cols As List(Of String))
            For i = 0 To cols.Count - 1
                cmd.Parameters.AddWithValue("@v" & i, row(cols(i)))
            Next
        End Sub

        Public Overridable Function SaveByForm(ByVal Transactional As Boolean, ByVal TransactionKey As String) As SaveByFormResults
            Dim changed = If(CurrentDataTable.GetChanges()?.Rows.Count, 0)
            Dim result = Save(Transactional, TransactionKey)
            Return New SaveByFormResults(If(result = SaveUndoResult.Success, changed, 0), result, Nothing)
        End Function

#End Region

    End Class

End Namespace
