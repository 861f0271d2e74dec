' Part of the SQL Server stand-in: runs the T-SQL of the project's scripts and the ELDELIX seed on
' SQLite. Each database is a SQLite file in the data folder. Batches are parsed with ScriptDom;
' tables, procedures and triggers are created as written and run as written: procedures and
' triggers are kept as their T-SQL text, and each statement's own text, with the variables bound
' as parameters, is what SQLite runs.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>A result set: column names, their SQL types and the rows.</summary>
Public Class ResultSet
    Public ReadOnly Names As New List(Of String)
    Public ReadOnly Types As New List(Of String)
    Public ReadOnly Rows As New List(Of Object())
End Class

''' <summary>An error that reaches the client with its number and severity.</summary>
Public Class SqlServerError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte

    Public Sub New(ByVal strMessage As String, Optional ByVal intNumber As Integer = 50000, Optional ByVal bytSeverity As Byte = 16)
        MyBase.New(strMessage)
        Number = intNumber
        Severity = bytSeverity
    End Sub
End Class

''' <summary>A variable or parameter: its declared type and value.</summary>
Public Class Variable
    Public SqlType As String
    Public Value As Object = DBNull.Value
End Class

''' <summary>The databases in the data folder. All work runs under Lock, one statement at a time.</summary>
Public Class Engine
    Public Shared ReadOnly Lock As New Object
    Private ReadOnly m_strFolder As String
    Private ReadOnly m_colConnections As New Dictionary(Of String, SqliteConnection)(StringComparer.OrdinalIgnoreCase)
    Friend Current As Session

    Public Sub New(ByVal strFolder As String)
        m_strFolder = strFolder
        Directory.CreateDirectory(strFolder)
        If Not Exists("master") Then CreateDatabase("master")
    End Sub

    Public Function Exists(ByVal strName As String) As Boolean
        Return File.Exists(FileOf(strName))
    End Function

    Public Function Databases() As List(Of String)
        Return Directory.GetFiles(m_strFolder, "*.db").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n).ToList()
    End Function

    Public Sub CreateDatabase(ByVal strName As String)
        If Exists(strName) Then Throw New SqlServerError("Database '" & strName & "' already exists.", 1801)
        Dim objConnection As SqliteConnection = Connection(strName, SqliteOpenMode.ReadWriteCreate)
        Run(objConnection, "CREATE TABLE __objects (name TEXT PRIMARY KEY COLLATE NOCASE, type TEXT, tablename TEXT COLLATE NOCASE, actions TEXT, definition TEXT)")
    End Sub

    Public Function Connection(ByVal strName As String, Optional ByVal enmMode As SqliteOpenMode = SqliteOpenMode.ReadWrite) As SqliteConnection
        Dim objConnection As SqliteConnection = Nothing
        If m_colConnections.TryGetValue(strName, objConnection) Then Return objConnection
        If enmMode = SqliteOpenMode.ReadWrite AndAlso Not Exists(strName) Then Throw New SqlServerError("Cannot open database """ & strName & """ requested by the login.", 4060, 11)
        objConnection = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = FileOf(strName), .Mode = enmMode}.ToString())
        objConnection.Open()
        objConnection.CreateFunction("getdate", Function() Now.ToString("yyyy-MM-dd HH:mm:ss.fff"), False)
        objConnection.CreateFunction("len", Function(a As String) If(a Is Nothing, Nothing, CObj(CLng(a.TrimEnd().Length))))
        objConnection.CreateFunction("scope_identity", Function() Current.Identity, False)
        ' object_id takes one argument and ignores any schema. OBJECT_ID(name, type), which SQL
        ' Server accepts, therefore fails with a wrong-argument-count error. The ids it returns
        ' are SQLite rowids, with 1000000 added for procedures and triggers.
        objConnection.CreateFunction("object_id", Function(a As String) ObjectID(objConnection, a), False)
        m_colConnections(strName) = objConnection
        Return objConnection
    End Function

    Private Function FileOf(ByVal strName As String) As String
        Return Path.Combine(m_strFolder, strName & ".db")
    End Function

    Private Shared Function ObjectID(ByVal objConnection As SqliteConnection, ByVal strName As String) As Object
        Dim strBase As String = strName.Split("."c).Last().Trim("["c, "]"c)
        Dim objCommand As SqliteCommand = objConnection.CreateCommand()
        objCommand.CommandText = "SELECT rowid FROM sqlite_master WHERE name = $n COLLATE NOCASE UNION ALL SELECT rowid + 1000000 FROM __objects WHERE name = $n"
        objCommand.Parameters.AddWithValue("$n", strBase)
        Return objCommand.ExecuteScalar()
    End Function

    Public Shared Function Run(ByVal objConnection As SqliteConnection, ByVal strSql As String) As Integer
        Dim objCommand As SqliteCommand = objConnection.CreateCommand()
        objCommand.CommandText = strSql
        Return objCommand.ExecuteNonQuery()
    End Function
End Class

''' <summary>One client connection: its database, SCOPE_IDENTITY and @@ROWCOUNT.</summary>
Public Class Session
    Private ReadOnly m_objEngine As Engine
    Public Database As String
    Public Identity As Object = DBNull.Value
    Private m_intRowCount As Integer
    Private Shared ReadOnly m_colParsed As New Dictionary(Of String, TSqlFragment)
    Private m_objTransaction As SqliteConnection

    ''' <summary>Set by RETURN inside a procedure.</summary>
    Private Class ReturnSignal
        Public Value As Integer
    End Class

    Public Sub New(ByVal objEngine As Engine, ByVal strDatabase As String)
        m_objEngine = objEngine
        Database = strDatabase
    End Sub

    Private ReadOnly Property Db As SqliteConnection
        Get
            Return m_objEngine.Connection(Database)
        End Get
    End Property

    Public ReadOnly Property RowCount As Integer
        Get
            Return m_intRowCount
        End Get
    End Property

    ''' <summary>A transaction on the database's SQLite file, which every connection to it shares.</summary>
    Public Sub BeginTransaction()
        If m_objTransaction IsNot Nothing Then Throw New SqlServerError("This stand-in does not nest transactions.", 40000)
        m_objTransaction = Db
        Engine.Run(m_objTransaction, "BEGIN")
    End Sub

    Public Sub EndTransaction(ByVal blnCommit As Boolean)
        If m_objTransaction Is Nothing Then Return
        Engine.Run(m_objTransaction, If(blnCommit, "COMMIT", "ROLLBACK"))
        m_objTransaction = Nothing
    End Sub

    Private Shared Function Parse(ByVal strSql As String) As TSqlScript
        Dim objFragment As TSqlFragment = Nothing
        SyncLock m_colParsed
            If m_colParsed.TryGetValue(strSql, objFragment) Then Return objFragment
        End SyncLock
        Dim colErrors As IList(Of ParseError) = Nothing
        objFragment = New TSql160Parser(False).Parse(New StringReader(strSql), colErrors)
        If colErrors.Count > 0 Then Throw New SqlServerError("Incorrect syntax near line " & colErrors(0).Line & ": " & colErrors(0).Message, 102, 15)
        SyncLock m_colParsed
            m_colParsed(strSql) = objFragment
        End SyncLock
        Return objFragment
    End Function

    ''' <summary>Runs every batch of a script (batches split on GO).</summary>
    Public Sub RunBatch(ByVal strSql As String, ByVal colResults As List(Of ResultSet))
        m_objEngine.Current = Me
        For Each objBatch As TSqlBatch In Parse(strSql).Batches
            Execute(objBatch.Statements, New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase), colResults)
        Next
    End Sub

    ''' <summary>Runs a stored procedure with the values passed by name; OUTPUT values come back in them.</summary>
    Public Function RunProcedure(ByVal strName As String, ByVal colArgs As List(Of KeyValuePair(Of String, Variable)), ByVal colResults As List(Of ResultSet)) As Integer
        m_objEngine.Current = Me
        Dim objProc As ProcedureStatementBody = Definition(strName, "P")
        If objProc Is Nothing Then Throw New SqlServerError("Could not find stored procedure '" & strName & "'.", 2812)
        Dim colScope As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        For intIndex As Integer = 0 To objProc.Parameters.Count - 1
            Dim objParam As ProcedureParameter = objProc.Parameters(intIndex)
            Dim strParam As String = objParam.VariableName.Value
            Dim objVariable As New Variable With {.SqlType = TypeName(objParam.DataType)}
            Dim objArg As Variable = colArgs.Where(Function(a) String.Equals(a.Key, strParam, StringComparison.OrdinalIgnoreCase) OrElse (a.Key = "" AndAlso colArgs.IndexOf(a) = intIndex)).Select(Function(a) a.Value).FirstOrDefault()
            If objArg IsNot Nothing Then
                objVariable.Value = Coerce(objArg.Value, objVariable.SqlType)
            ElseIf objParam.Value IsNot Nothing Then
                objVariable.Value = Coerce(Evaluate(objParam.Value, colScope), objVariable.SqlType)
            ElseIf objParam.Modifier <> ParameterModifier.Output Then
                Throw New SqlServerError("Procedure or function '" & strName & "' expects parameter '" & strParam & "', which was not supplied.", 201)
            End If
            colScope(strParam) = objVariable
        Next
        Dim objReturn As ReturnSignal = Execute(objProc.StatementList.Statements, colScope, colResults)
        For Each objArg In colArgs
            Dim objVariable As Variable = Nothing
            If colScope.TryGetValue(objArg.Key, objVariable) Then
                objArg.Value.Value = objVariable.Value
                objArg.Value.SqlType = objVariable.SqlType
            End If
        Next
        Return If(objReturn Is Nothing, 0, objReturn.Value)
    End Function

    Private Function Definition(ByVal strName As String, ByVal strType As String) As TSqlFragment
        Dim objCommand As SqliteCommand = Db.CreateCommand()
        objCommand.CommandText = "SELECT definition FROM __objects WHERE name = $n AND type = $t"
        objCommand.Parameters.AddWithValue("$n", strName.Split("."c).Last().Trim("["c, "]"c))
        objCommand.Parameters.AddWithValue("$t", strType)
        Dim strDefinition As Object = objCommand.ExecuteScalar()
        If strDefinition Is Nothing Then Return Nothing
        Return Parse(CStr(strDefinition)).Batches(0).Statements(0)
    End Function

    Private Function Execute(ByVal colStatements As IEnumerable(Of TSqlStatement), ByVal colScope As Dictionary(Of String, Variable), ByVal colResults As List(Of ResultSet)) As ReturnSignal
        For Each objStatement As TSqlStatement In colStatements
            Dim objReturn As ReturnSignal = Execute(objStatement, colScope, colResults)
            If objReturn IsNot Nothing Then Return objReturn
        Next
        Return Nothing
    End Function

    Private Function Execute(ByVal objStatement As TSqlStatement, ByVal colScope As Dictionary(Of String, Variable), ByVal colResults As List(Of ResultSet)) As ReturnSignal
        Select Case True
            Case TypeOf objStatement Is BeginEndBlockStatement
                Return Execute(CType(objStatement, BeginEndBlockStatement).StatementList.Statements, colScope, colResults)
            Case TypeOf objStatement Is IfStatement
                Dim objIf As IfStatement = objStatement
                If Truth(objIf.Predicate, colScope) Then Return Execute(objIf.ThenStatement, colScope, colResults)
                If objIf.ElseStatement IsNot Nothing Then Return Execute(objIf.ElseStatement, colScope, colResults)
            Case TypeOf objStatement Is WhileStatement
                Dim objWhile As WhileStatement = objStatement
                While Truth(objWhile.Predicate, colScope)
                    Dim objReturn As ReturnSignal = Execute(objWhile.Statement, colScope, colResults)
                    If objReturn IsNot Nothing Then Return objReturn
                End While
            Case TypeOf objStatement Is ReturnStatement
                Dim objValue As Object = If(CType(objStatement, ReturnStatement).Expression Is Nothing, 0, Evaluate(CType(objStatement, ReturnStatement).Expression, colScope))
                Return New ReturnSignal With {.Value = If(IsDBNull(objValue), 0, Convert.ToInt32(objValue))}
            Case TypeOf objStatement Is DeclareVariableStatement
                For Each objDeclare As DeclareVariableElement In CType(objStatement, DeclareVariableStatement).Declarations
                    Dim objVariable As New Variable With {.SqlType = TypeName(objDeclare.DataType)}
                    If objDeclare.Value IsNot Nothing Then objVariable.Value = Coerce(Evaluate(objDeclare.Value, colScope), objVariable.SqlType)
                    colScope(objDeclare.VariableName.Value) = objVariable
                Next
            Case TypeOf objStatement Is SetVariableStatement
                Dim objSet As SetVariableStatement = objStatement
                ' In SQL Server a SET assignment makes @@ROWCOUNT 1. Here only SELECT, INSERT,
                ' UPDATE and DELETE change the count, so after a SET it still holds the previous
                ' statement's value.
                Assign(colScope, objSet.Variable.Name, Evaluate(objSet.Expression, colScope))
            Case TypeOf objStatement Is SelectStatement
                RunSelect(objStatement, colScope, colResults)
            Case TypeOf objStatement Is InsertStatement, TypeOf objStatement Is UpdateStatement, TypeOf objStatement Is DeleteStatement
                RunChange(CType(objStatement, DataModificationStatement), colScope)
            Case TypeOf objStatement Is CreateTableStatement
                CreateTable(objStatement)
            Case TypeOf objStatement Is ViewStatementBody
                Dim objView As ViewStatementBody = objStatement
                ' ALTER VIEW gets no DROP first, so SQLite refuses to CREATE over an existing
                ' view. SQL Server would replace the view.
                If TypeOf objStatement Is CreateOrAlterViewStatement Then Engine.Run(Db, "DROP VIEW IF EXISTS [" & objView.SchemaObjectName.BaseIdentifier.Value & "]")
                Engine.Run(Db, "CREATE VIEW [" & objView.SchemaObjectName.BaseIdentifier.Value & "] AS " & Text(objView.SelectStatement, Nothing))
            Case TypeOf objStatement Is ProcedureStatementBody
                Store(CType(objStatement, ProcedureStatementBody).ProcedureReference.Name.BaseIdentifier.Value, "P", "", "", objStatement)
            Case TypeOf objStatement Is TriggerStatementBody
                Dim objTrigger As TriggerStatementBody = objStatement
                Store(objTrigger.Name.BaseIdentifier.Value, "TR", objTrigger.TriggerObject.Name.BaseIdentifier.Value,
                      String.Join(",", objTrigger.TriggerActions.Select(Function(a) a.TriggerActionType.ToString())), objStatement)
            ' A name that matches nothing is passed over silently. SQL Server raises an error
            ' unless IF EXISTS is given.
            Case TypeOf objStatement Is DropProcedureStatement, TypeOf objStatement Is DropTriggerStatement
                For Each objName As SchemaObjectName In CType(objStatement, DropObjectsStatement).Objects
                    Engine.Run(Db, "DELETE FROM __objects WHERE name = '" & objName.BaseIdentifier.Value.Replace("'", "''") & "'")
                Next
            Case TypeOf objStatement Is DropTableStatement
                For Each objName As SchemaObjectName In CType(objStatement, DropTableStatement).Objects
                    ' IF EXISTS is not carried over, so dropping a table that is missing gives a
                    ' SQLite error even when the statement says DROP TABLE IF EXISTS.
                    Engine.Run(Db, "DROP TABLE [" & objName.BaseIdentifier.Value & "]")
                    Engine.Run(Db, "DELETE FROM __objects WHERE tablename = '" & objName.BaseIdentifier.Value.Replace("'", "''") & "'")
                Next
            Case TypeOf objStatement Is CreateDatabaseStatement
                m_objEngine.CreateDatabase(CType(objStatement, CreateDatabaseStatement).DatabaseName.Value)
            Case TypeOf objStatement Is UseStatement
                Dim strDatabase As String = CType(objStatement, UseStatement).DatabaseName.Value
                m_objEngine.Connection(strDatabase)
                Database = strDatabase
            Case TypeOf objStatement Is RaiseErrorStatement
                Dim objRaise As RaiseErrorStatement = objStatement
                ' RAISERROR here always throws, does not substitute the message's printf-style
                ' arguments and ignores the state. SQL Server treats severity 10 or lower as an
                ' informational message and goes on running.
                Throw New SqlServerError(CStr(Evaluate(objRaise.FirstParameter, colScope)), 50000, CByte(Evaluate(objRaise.SecondParameter, colScope)))
            Case TypeOf objStatement Is PredicateSetStatement, TypeOf objStatement Is PrintStatement
            Case Else
                ' EXEC, BREAK, CONTINUE, TRY...CATCH and BEGIN TRAN inside a batch all reach this
                ' branch and fail with 40000, though SQL Server runs them.
                Throw New SqlServerError("This stand-in does not run " & objStatement.GetType().Name & " statements.", 40000)
        End Select
        Return Nothing
    End Function

    Private Sub Store(ByVal strName As String, ByVal strType As String, ByVal strTable As String, ByVal strActions As String, ByVal objStatement As TSqlStatement)
        Dim strText As String = String.Join("", Enumerable.Range(objStatement.FirstTokenIndex, objStatement.LastTokenIndex - objStatement.FirstTokenIndex + 1).Select(Function(i) objStatement.ScriptTokenStream(i).Text))
        If TypeOf objStatement Is CreateOrAlterProcedureStatement OrElse TypeOf objStatement Is CreateOrAlterTriggerStatement Then
            strText = Regex.Replace(strText, "^\s*CREATE\s+OR\s+ALTER", "CREATE", RegexOptions.IgnoreCase)
        ElseIf TypeOf objStatement Is AlterProcedureStatement OrElse TypeOf objStatement Is AlterTriggerStatement Then
            strText = Regex.Replace(strText, "^\s*ALTER", "CREATE", RegexOptions.IgnoreCase)
        ElseIf Definition(strName, strType) IsNot Nothing Then
            Throw New SqlServerError("There is already an object named '" & strName & "' in the database.", 2714)
        End If
        Dim objCommand As SqliteCommand = Db.CreateCommand()
        objCommand.CommandText = "INSERT OR REPLACE INTO __objects (name, type, tablename, actions, definition) VALUES ($n, $t, $tb, $a, $d)"
        objCommand.Parameters.AddWithValue("$n", strName)
        objCommand.Parameters.AddWithValue("$t", strType)
        objCommand.Parameters.AddWithValue("$tb", strTable)
        objCommand.Parameters.AddWithValue("$a", strActions)
        objCommand.Parameters.AddWithValue("$d", strText)
        objCommand.ExecuteNonQuery()
    End Sub

    Private Sub CreateTable(ByVal objCreate As CreateTableStatement)
        Dim colColumns As New List(Of String)
        For Each objColumn As ColumnDefinition In objCreate.Definition.ColumnDefinitions
            Dim strType As String = Text(objColumn.DataType, Nothing)
            If objColumn.IdentityOptions IsNot Nothing Then
                ' The IDENTITY seed and increment are ignored: SQLite AUTOINCREMENT starts at 1
                ' and steps by 1, and the column becomes the primary key. PRIMARY KEY, UNIQUE,
                ' FOREIGN KEY and CHECK constraints, at column or table level, are not created at
                ' all.
                colColumns.Add("[" & objColumn.ColumnIdentifier.Value & "] INTEGER PRIMARY KEY AUTOINCREMENT")
                Continue For
            End If
            Dim strColumn As String = "[" & objColumn.ColumnIdentifier.Value & "] " & strType
            If Kind(strType) = "string" Then strColumn &= " COLLATE NOCASE"
            If objColumn.Constraints.OfType(Of NullableConstraintDefinition).Any(Function(c) Not c.Nullable) Then strColumn &= " NOT NULL"
            If objColumn.DefaultConstraint IsNot Nothing Then strColumn &= " DEFAULT (" & Text(objColumn.DefaultConstraint.Expression, Nothing) & ")"
            colColumns.Add(strColumn)
        Next
        Engine.Run(Db, "CREATE TABLE [" & objCreate.SchemaObjectName.BaseIdentifier.Value & "] (" & String.Join(", ", colColumns) & ")")
    End Sub

    ''' <summary>
    ''' A SELECT: a result set, or values for the variables it assigns (from its last row), or with
    ''' FOR XML RAW one XML column holding a row element for each row.
    ''' </summary>
    Private Sub RunSelect(ByVal objSelect As SelectStatement, ByVal colScope As Dictionary(Of String, Variable), ByVal colResults As List(Of ResultSet))
        Dim colReplace As New Dictionary(Of TSqlFragment, String)
        Dim objQuery As QuerySpecification = TryCast(objSelect.QueryExpression, QuerySpecification)
        Dim colAssign As New List(Of SelectSetVariable)
        If objQuery IsNot Nothing Then
            colAssign = objQuery.SelectElements.OfType(Of SelectSetVariable).ToList()
            For Each objAssign As SelectSetVariable In colAssign
                colReplace(objAssign) = Text(objAssign.Expression, colScope)
            Next
            ' The whole TOP clause is cut out and only its expression is reused as a LIMIT. So TOP
            ' 10 PERCENT returns 10 rows, and WITH TIES is lost.
            If objQuery.TopRowFilter IsNot Nothing Then colReplace(objQuery.TopRowFilter) = ""
        End If
        If objSelect.QueryExpression.OffsetClause IsNot Nothing Then
            Dim objOffset As OffsetClause = objSelect.QueryExpression.OffsetClause
            colReplace(objOffset) = " LIMIT (" & Text(objOffset.FetchExpression, colScope) & ") OFFSET (" & Text(objOffset.OffsetExpression, colScope) & ")"
        End If
        If objSelect.QueryExpression.ForClause IsNot Nothing Then colReplace(objSelect.QueryExpression.ForClause) = ""
        Dim strSql As String = Text(objSelect.QueryExpression, colScope, colReplace)
        If objQuery IsNot Nothing AndAlso objQuery.TopRowFilter IsNot Nothing Then strSql &= " LIMIT (" & Text(objQuery.TopRowFilter.Expression, colScope) & ")"

        Dim objResult As ResultSet
        ' Any statement that mentions sys.databases returns every database name. Its WHERE clause
        ' and column list are ignored.
        If Regex.IsMatch(strSql, "\bsys\s*\.\s*databases\b", RegexOptions.IgnoreCase) Then
            objResult = New ResultSet
            objResult.Names.Add("name")
            objResult.Types.Add("nvarchar")
            objResult.Rows.AddRange(m_objEngine.Databases().Select(Function(n) New Object() {n}))
        Else
            objResult = Query(strSql, colScope)
        End If
        m_intRowCount = objResult.Rows.Count

        If colAssign.Count > 0 Then
            If objResult.Rows.Count > 0 Then
                For intIndex As Integer = 0 To colAssign.Count - 1
                    Assign(colScope, colAssign(intIndex).Variable.Name, objResult.Rows.Last()(intIndex))
                Next
            End If
        ElseIf TypeOf objSelect.QueryExpression.ForClause Is XmlForClause Then
            ' Every FOR XML mode, AUTO and PATH included, produces RAW output. Of the options,
            ' only XMLDATA is honoured: ELEMENTS, ROOT and a row element name have no effect.
            colResults.Add(ForXmlRaw(objResult, CType(objSelect.QueryExpression.ForClause, XmlForClause).Options.Any(Function(o) o.OptionKind = XmlForClauseOptions.XmlData)))
        Else
            colResults.Add(objResult)
        End If
    End Sub

    ''' <summary>
    ''' One row element for each row, its values as attributes. With XMLDATA an inline XDR schema of the
    ''' row element comes first, as SQL Server writes it.
    ''' </summary>
    Private Function ForXmlRaw(ByVal objResult As ResultSet, ByVal blnXmlData As Boolean) As ResultSet
        Dim objXml As New StringBuilder
        Dim strNamespace As String = ""
        If blnXmlData Then
            objXml.Append("<Schema name=""Schema1"" xmlns=""urn:schemas-microsoft-com:xml-data"" xmlns:dt=""urn:schemas-microsoft-com:datatypes""><ElementType name=""row"" content=""empty"" model=""closed"">")
            For intIndex As Integer = 0 To objResult.Names.Count - 1
                Dim strType As String = New Dictionary(Of String, String) From {{"int", "i4"}, {"smallint", "i2"}, {"tinyint", "ui1"}, {"bigint", "i8"}, {"bit", "boolean"}, {"float", "r8"}, {"money", "fixed.14.4"}, {"datetime", "dateTime"}}.GetValueOrDefault(Kind(objResult.Types(intIndex)), "string")
                objXml.Append("<AttributeType name=""" & Xml.XmlConvert.EncodeLocalName(objResult.Names(intIndex)) & """ dt:type=""" & strType & """/>")
            Next
            For Each strName As String In objResult.Names
                objXml.Append("<attribute type=""" & Xml.XmlConvert.EncodeLocalName(strName) & """/>")
            Next
            objXml.Append("</ElementType></Schema>")
            strNamespace = " xmlns=""x-schema:#Schema1"""
        End If
        For Each objRow As Object() In objResult.Rows
            objXml.Append("<row" & strNamespace)
            For intIndex As Integer = 0 To objResult.Names.Count - 1
                If Not IsDBNull(objRow(intIndex)) Then
                    objXml.Append(" " & Xml.XmlConvert.EncodeLocalName(objResult.Names(intIndex)) & "=""" & Security.SecurityElement.Escape(Display(objRow(intIndex), objResult.Types(intIndex))) & """")
                End If
            Next
            objXml.Append("/>")
        Next
        Dim objForXml As New ResultSet
        objForXml.Names.Add("XML_F52E2B61-18A1-11d1-B105-00805F49916B")
        objForXml.Types.Add("xml")
        objForXml.Rows.Add(New Object() {objXml.ToString()})
        Return objForXml
    End Function

    Private Shared Function Display(ByVal objValue As Object, ByVal strType As String) As String
        If Kind(strType) = "datetime" Then Return Date.Parse(CStr(objValue), CultureInfo.InvariantCulture).ToString("yyyy-MM-ddTHH:mm:ss.fff")
        If Kind(strType) = "bit" Then Return If(Convert.ToInt64(objValue) <> 0, "1", "0")
        Return Convert.ToString(objValue, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' INSERT, UPDATE or DELETE. The rows it touches are kept so that the table's triggers see them
    ''' in inserted and deleted; an INSERT into a table with an identity sets SCOPE_IDENTITY.
    ''' </summary>
    Private Sub RunChange(ByVal objChange As DataModificationStatement, ByVal colScope As Dictionary(Of String, Variable))
        Dim objSpec As DataModificationSpecification = objChange.GetType().GetProperties().Where(Function(p) p.Name.EndsWith("Specification")).Select(Function(p) p.GetValue(objChange)).OfType(Of DataModificationSpecification).First()
        Dim strTable As String = CType(objSpec.Target, NamedTableReference).SchemaObject.BaseIdentifier.Value
        Dim strAction As String = If(TypeOf objChange Is InsertStatement, "Insert", If(TypeOf objChange Is UpdateStatement, "Update", "Delete"))
        Dim colTriggers As New List(Of TriggerStatementBody)
        Dim objCommand As SqliteCommand = Db.CreateCommand()
        objCommand.CommandText = "SELECT name, actions FROM __objects WHERE type = 'TR' AND tablename = $t"
        objCommand.Parameters.AddWithValue("$t", strTable)
        Using objReader As SqliteDataReader = objCommand.ExecuteReader()
            While objReader.Read()
                ' The trigger type is not checked, so an INSTEAD OF trigger runs after the change
                ' has already been made, just like an AFTER trigger. SQL Server would not make the
                ' change.
                If objReader.GetString(1).Split(","c).Contains(strAction) Then colTriggers.Add(Definition(objReader.GetString(0), "TR"))
            End While
        End Using

        Dim strRowIDs As String = ""
        If colTriggers.Count > 0 AndAlso strAction = "Insert" Then
            strRowIDs = "rowid > " & Convert.ToInt64(Query("SELECT IFNULL(MAX(rowid), 0) FROM [" & strTable & "]", colScope).Rows(0)(0))
        ElseIf colTriggers.Count > 0 Then
            Dim objWhere As WhereClause = If(TypeOf objSpec Is UpdateSpecification, CType(objSpec, UpdateSpecification).WhereClause, CType(objSpec, DeleteSpecification).WhereClause)
            strRowIDs = "rowid IN (" & String.Join(",", Query("SELECT rowid FROM [" & strTable & "] " & If(objWhere Is Nothing, "", Text(objWhere, colScope)), colScope).Rows.Select(Function(r) r(0).ToString())) & ")"
            Engine.Run(Db, "DROP TABLE IF EXISTS temp.deleted; CREATE TEMP TABLE deleted AS SELECT * FROM main.[" & strTable & "] WHERE " & strRowIDs)
        End If

        m_intRowCount = Query(Text(objChange, colScope), colScope, blnNonQuery:=True).Rows.Count
        If strAction = "Insert" AndAlso m_intRowCount > 0 AndAlso Convert.ToInt64(Query("SELECT COUNT(*) FROM sqlite_sequence WHERE name = '" & strTable.Replace("'", "''") & "'", colScope).Rows(0)(0)) > 0 Then
            Identity = Query("SELECT last_insert_rowid()", colScope).Rows(0)(0)
        End If

        If colTriggers.Count > 0 Then
            If strAction = "Insert" Then Engine.Run(Db, "DROP TABLE IF EXISTS temp.deleted; CREATE TEMP TABLE deleted AS SELECT * FROM main.[" & strTable & "] WHERE 0")
            Engine.Run(Db, "DROP TABLE IF EXISTS temp.inserted; CREATE TEMP TABLE inserted AS SELECT * FROM main.[" & strTable & "] WHERE " & If(strAction = "Delete", "0", strRowIDs))
            Dim intRowCount As Integer = m_intRowCount
            Dim objIdentity As Object = Identity
            For Each objTrigger As TriggerStatementBody In colTriggers
                Execute(objTrigger.StatementList.Statements, New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase), New List(Of ResultSet))
            Next
            Engine.Run(Db, "DROP TABLE temp.inserted; DROP TABLE temp.deleted")
            m_intRowCount = intRowCount
            Identity = objIdentity
        End If
    End Sub

    Private Function Truth(ByVal objPredicate As BooleanExpression, ByVal colScope As Dictionary(Of String, Variable)) As Boolean
        Return Convert.ToInt64(Query("SELECT CASE WHEN " & Text(objPredicate, colScope) & " THEN 1 ELSE 0 END", colScope).Rows(0)(0)) = 1
    End Function

    Private Function Evaluate(ByVal objExpression As ScalarExpression, ByVal colScope As Dictionary(Of String, Variable)) As Object
        Return Query("SELECT " & Text(objExpression, colScope), colScope).Rows(0)(0)
    End Function

    Private Sub Assign(ByVal colScope As Dictionary(Of String, Variable), ByVal strName As String, ByVal objValue As Object)
        Dim objVariable As Variable = Nothing
        If Not colScope.TryGetValue(strName, objVariable) Then Throw New SqlServerError("Must declare the scalar variable """ & strName & """.", 137, 15)
        objVariable.Value = Coerce(objValue, objVariable.SqlType)
    End Sub

    ''' <summary>Runs SQLite SQL with the scope's variables bound as parameters.</summary>
    Private Function Query(ByVal strSql As String, ByVal colScope As Dictionary(Of String, Variable), Optional ByVal blnNonQuery As Boolean = False) As ResultSet
        Dim objResult As New ResultSet
        Dim objCommand As SqliteCommand = Db.CreateCommand()
        objCommand.CommandText = strSql
        For Each strName As String In Regex.Matches(Regex.Replace(strSql, "'([^']|'')*'", ""), "@\w+").Select(Function(m) m.Value.ToLowerInvariant()).Distinct()
            Dim objVariable As Variable = Nothing
            If Not colScope.TryGetValue(strName, objVariable) Then Throw New SqlServerError("Must declare the scalar variable """ & strName & """.", 137, 15)
            objCommand.Parameters.AddWithValue(strName, Bindable(objVariable.Value))
        Next
        Try
            If blnNonQuery Then
                objResult.Rows.AddRange(Enumerable.Repeat(Of Object())(Nothing, objCommand.ExecuteNonQuery()))
                Return objResult
            End If
            Using objReader As SqliteDataReader = objCommand.ExecuteReader()
                While objReader.Read()
                    Dim objRow(objReader.FieldCount - 1) As Object
                    objReader.GetValues(objRow)
                    If objResult.Rows.Count = 0 Then
                        For intIndex As Integer = 0 To objReader.FieldCount - 1
                            objResult.Names.Add(objReader.GetName(intIndex))
                            objResult.Types.Add(objReader.GetDataTypeName(intIndex))
                        Next
                    End If
                    objResult.Rows.Add(objRow)
                End While
                If objResult.Rows.Count = 0 Then
                    For intIndex As Integer = 0 To objReader.FieldCount - 1
                        objResult.Names.Add(objReader.GetName(intIndex))
                        objResult.Types.Add(objReader.GetDataTypeName(intIndex))
                    Next
                End If
            End Using
        Catch ex As SqliteException
            ' Every SQLite failure comes back as 50000 at severity 16 with SQLite's own text. A
            ' duplicate key or a NULL in a NOT NULL column, for example, does not arrive as SQL
            ' Server's 2627 or 515.
            Throw New SqlServerError(ex.Message, 50000, 16)
        End Try
        For intIndex As Integer = 0 To objResult.Types.Count - 1
            objResult.Types(intIndex) = ResultType(objResult.Types(intIndex), objResult.Rows.Select(Function(r) r(intIndex)))
        Next
        Return objResult
    End Function

    ''' <summary>
    ''' The statement's own text as SQLite takes it: variables as parameters, N'' strings as plain
    ''' strings, schema names dropped, and the given parts replaced.
    ''' </summary>
    Private Function Text(ByVal objFragment As TSqlFragment, ByVal colScope As Dictionary(Of String, Variable), Optional ByVal colReplace As Dictionary(Of TSqlFragment, String) = Nothing) As String
        Dim objText As New StringBuilder
        Dim intIndex As Integer = objFragment.FirstTokenIndex
        While intIndex <= objFragment.LastTokenIndex
            Dim objPart As TSqlFragment = If(colReplace Is Nothing, Nothing, colReplace.Keys.FirstOrDefault(Function(f) f.FirstTokenIndex = intIndex))
            If objPart IsNot Nothing Then
                objText.Append(" " & colReplace(objPart) & " ")
                intIndex = objPart.LastTokenIndex + 1
                Continue While
            End If
            Dim objToken As TSqlParserToken = objFragment.ScriptTokenStream(intIndex)
            Dim objNext As TSqlParserToken = If(intIndex + 1 <= objFragment.LastTokenIndex, objFragment.ScriptTokenStream(intIndex + 1), Nothing)
            Select Case objToken.TokenType
                Case TSqlTokenType.Variable
                    If objToken.Text.Equals("@@ROWCOUNT", StringComparison.OrdinalIgnoreCase) Then
                        objText.Append(m_intRowCount)
                    ElseIf objToken.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                        ' @@IDENTITY is read as SCOPE_IDENTITY, and RunChange restores the
                        ' identity after triggers run. So an identity created by a trigger's
                        ' INSERT never shows here, though in SQL Server @@IDENTITY returns it.
                        objText.Append(" scope_identity() ")
                    Else
                        objText.Append(objToken.Text.ToLowerInvariant())
                    End If
                Case TSqlTokenType.UnicodeStringLiteral
                    objText.Append(objToken.Text.Substring(1))
                Case TSqlTokenType.Identifier, TSqlTokenType.QuotedIdentifier
                    If objNext IsNot Nothing AndAlso objNext.TokenType = TSqlTokenType.Dot AndAlso objToken.Text.Trim("["c, "]"c).Equals("dbo", StringComparison.OrdinalIgnoreCase) Then
                        intIndex += 1
                    ElseIf objToken.Text.Equals("ISNULL", StringComparison.OrdinalIgnoreCase) Then
                        objText.Append("ifnull")
                    Else
                        objText.Append(objToken.Text)
                    End If
                Case TSqlTokenType.SingleLineComment
                    objText.Append(" ")
                Case Else
                    ' Other T-SQL functions and operators pass through unchanged. In SQLite, +
                    ' between two strings adds them as numbers, so 'a' + 'b' gives 0 instead of
                    ' 'ab'.
                    objText.Append(objToken.Text)
            End Select
            intIndex += 1
        End While
        Return objText.ToString()
    End Function

    Private Shared Function TypeName(ByVal objType As DataTypeReference) As String
        Return String.Join("", Enumerable.Range(objType.FirstTokenIndex, objType.LastTokenIndex - objType.FirstTokenIndex + 1).Select(Function(i) objType.ScriptTokenStream(i).Text)).ToLowerInvariant()
    End Function

    ''' <summary>The kind of an SQL type name: int, smallint, tinyint, bigint, bit, float, money, datetime, xml or string.</summary>
    Public Shared Function Kind(ByVal strType As String) As String
        Dim strLower As String = If(strType, "").ToLowerInvariant()
        For Each strKind As String In {"bigint", "smallint", "tinyint", "int", "bit", "money", "decimal", "numeric", "float", "real", "date", "time", "xml"}
            If strLower.Contains(strKind) Then Return If(strKind = "decimal" OrElse strKind = "numeric", "money", If(strKind = "real", "float", If(strKind = "date" OrElse strKind = "time", "datetime", strKind)))
        Next
        Return "string"
    End Function

    ''' <summary>A result column's type: its declared type, else what its values hold.</summary>
    Private Shared Function ResultType(ByVal strDeclared As String, ByVal colValues As IEnumerable(Of Object)) As String
        If strDeclared <> "" AndAlso Not {"INTEGER", "REAL", "TEXT", "BLOB"}.Contains(strDeclared) Then Return strDeclared
        Dim colSet = colValues.Where(Function(v) Not IsDBNull(v))
        If colSet.Any() AndAlso colSet.All(Function(v) TypeOf v Is Long) Then Return If(colSet.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), "int", "bigint")
        If colSet.Any() AndAlso colSet.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return "float"
        Return If(strDeclared = "INTEGER", "int", "nvarchar")
    End Function

    ''' <summary>A value as a variable of the given type holds it.</summary>
    Public Shared Function Coerce(ByVal objValue As Object, ByVal strType As String) As Object
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return DBNull.Value
        Select Case Kind(strType)
            Case "int", "smallint", "tinyint", "bigint"
                If TypeOf objValue Is String AndAlso CStr(objValue).Trim() = "" Then Return 0L
                ' Convert.ToInt64 rounds half to even, so 3.7 gives 4 and 2.5 gives 2, where SQL
                ' Server's CAST truncates 3.7 to 3. There is no range check either: 300 assigned
                ' to a tinyint stays 300 instead of raising arithmetic overflow.
                Return Convert.ToInt64(Convert.ToDecimal(objValue, CultureInfo.InvariantCulture))
            Case "bit"
                Return If(TypeOf objValue Is String, If(CStr(objValue) = "1" OrElse CStr(objValue).Equals("true", StringComparison.OrdinalIgnoreCase), 1L, 0L), If(Convert.ToDecimal(objValue) <> 0, 1L, 0L))
            Case "float", "money"
                Return Convert.ToDouble(objValue, CultureInfo.InvariantCulture)
            Case "datetime"
                Return If(TypeOf objValue Is Date, CDate(objValue), Date.Parse(CStr(objValue), CultureInfo.InvariantCulture))
            Case Else
                ' The declared length is not applied. A varchar(3) variable given 'abcd' keeps
                ' 'abcd', whereas SQL Server truncates it to 'abc'.
                Return If(TypeOf objValue Is Date, CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss.fff"), Convert.ToString(objValue, CultureInfo.InvariantCulture))
        End Select
    End Function

    Private Shared Function Bindable(ByVal objValue As Object) As Object
        If TypeOf objValue Is Date Then Return CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss.fff")
        If TypeOf objValue Is Boolean Then Return If(CBool(objValue), 1L, 0L)
        If TypeOf objValue Is Decimal Then Return Convert.ToDouble(objValue)
        Return objValue
    End Function

End Class
