Imports System.Data.SqlClient
Imports DataBrokerNet

''' <summary>DataAccessNet against the SQL Server stand-in, in a database of its own.</summary>
<TestFixture>
Public Class DataAccessTests

    ''' <summary>
    ''' SqlClient reads the part after the comma in Data Source as the TCP port.
    ''' </summary>
    Friend Const Server As String = "127.0.0.1,14330"
    Private Const Database As String = "DataAccessTests"

    ''' <summary>
    ''' The setup and every test build their strings here, so only the catalog varies. master is
    ''' used only to create the test database.
    ''' </summary>
    Friend Shared Function ConnectionString(ByVal strDatabase As String) As String
        Return "Data Source=" & Server & ";Initial Catalog=" & strDatabase & ";User Id=sa;Password=Stand-in#1;Connect Timeout=30"
    End Function

    ''' <summary>
    ''' Runs once before all tests in the fixture. The tests then share the Items table, so each
    ''' assertion must hold whatever rows earlier tests left.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub CreateDatabase()
        Using objConnection As New SqlConnection(ConnectionString("master"))
            objConnection.Open()
            ' CREATE DATABASE fails if the name already exists, so this database must not be
            ' present when the fixture starts.
            Call New SqlCommand("CREATE DATABASE " & Database, objConnection).ExecuteNonQuery()
        End Using
        ' The Initial Catalog is the new database, so the table and procedures are created there
        ' rather than in master.
        Using objConnection As New SqlConnection(ConnectionString(Database))
            objConnection.Open()
            ' Each statement runs as its own batch, because CREATE PROCEDURE must be the first
            ' statement in a batch.
            For Each strSql As String In {
                "CREATE TABLE Items (ItemID int IDENTITY(1,1) NOT NULL, Name varchar(20) NULL, Price money NULL, Added datetime NULL)",
                "CREATE PROCEDURE spAddItem @Name varchar(20), @Price money, @Added datetime, @ItemID int OUTPUT, @ReturnValue int OUTPUT AS" &
                " BEGIN INSERT INTO Items (Name, Price, Added) VALUES (@Name, @Price, @Added) SET @ItemID = SCOPE_IDENTITY() SET @ReturnValue = 0 END",
                "CREATE PROCEDURE spGetItems @MinPrice money AS SELECT ItemID, Name, Price, Added FROM Items WHERE Price >= @MinPrice ORDER BY ItemID",
                "CREATE PROCEDURE spGetItemsXml @MinPrice money AS SELECT ItemID, Name FROM Items WHERE Price >= @MinPrice ORDER BY ItemID FOR XML RAW, XMLDATA",
                "CREATE PROCEDURE spMarkItems AS UPDATE Items SET Name = 'Marked' WHERE Price < 0",
                "CREATE PROCEDURE spAddFreeItem AS INSERT INTO Items (Name, Price) VALUES ('Free', 0)",
                "CREATE PROCEDURE spFailItem AS RAISERROR('Items are closed', 16, 1)"}
                Call New SqlCommand(strSql, objConnection).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Builds the five parameters spAddItem declares. The two Output parameters carry no value in;
    ''' the call fills them, and they are read from the collection ExecuteSP returns.
    ''' </summary>
    Private Shared Function AddItem(ByVal strName As String, ByVal decPrice As Decimal) As SqlParameterCollection
        Dim objParams() As SqlParameter = {
            New SqlParameter("@Name", SqlDbType.VarChar, 20) With {.Value = strName},
            New SqlParameter("@Price", SqlDbType.Money) With {.Value = decPrice},
            New SqlParameter("@Added", SqlDbType.DateTime) With {.Value = New Date(2026, 12, 1, 9, 30, 0)},
            New SqlParameter("@ItemID", SqlDbType.Int) With {.Direction = ParameterDirection.Output},
            New SqlParameter("@ReturnValue", SqlDbType.Int) With {.Direction = ParameterDirection.Output}}
        Return New DataAccessNet(ConnectionString(Database)).ExecuteSP("spAddItem", objParams)
    End Function

    <Test>
    Public Sub ExecuteSPReturnsOutputValues()
        Dim intFirst As Integer = AddItem("Fuel", 6.5D)("@ItemID").Value
        Dim colParams As SqlParameterCollection = AddItem("Oil", 12.25D)

        ' IDENTITY(1,1) numbers the second insert one above the first, for example Fuel 3 then Oil
        ' 4 when two rows already exist. Absolute IDs depend on which tests ran earlier, so only
        ' the difference is checked.
        Assert.That(colParams("@ItemID").Value, [Is].EqualTo(intFirst + 1))
        ' @ReturnValue is an output parameter that the procedure sets to 0, not the procedure's
        ' RETURN value.
        Assert.That(colParams("@ReturnValue").Value, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub ExecuteSPRunsAProcedureWithoutParameters()
        ' spMarkItems declares no parameters, and the test expects an empty collection back.
        Assert.That(New DataAccessNet(ConnectionString(Database)).ExecuteSP("spMarkItems").Count, [Is].EqualTo(0))
    End Sub

    ''' <summary>The transaction methods, as a class built on DataAccessNet calls them.</summary>
    Private Class TransactionAccess
        Inherits DataAccessNet

        Public Sub New(ByVal objConnection As SqlConnection, ByVal objTransaction As SqlTransaction)
            MyBase.New(objConnection, objTransaction, ConnectionString(Database))
        End Sub

        ''' <summary>
        ''' Begins its own transaction only when the constructor got none, then ends it either way
        ''' after the insert.
        ''' </summary>
        Public Sub Run(ByVal blnCommit As Boolean)
            If mobjTransaction Is Nothing Then BeginTransaction()
            ExecuteSP("spAddFreeItem")
            If blnCommit Then CommitTransaction() Else AbortTransaction()
        End Sub
    End Class

    <Test>
    Public Sub ExecuteSPRunsInTheTransactionThatCommitsOrAbortsIt()
        ' Counts through a new DataAccessNet on its own connection, so under the default isolation
        ' it sees only committed rows.
        Dim FreeItems = Function() New DataAccessNet(ConnectionString(Database)).GetData("SELECT COUNT(*) FROM Items WHERE Name = 'Free'", False, True).Tables(0).Rows(0)(0)
        Using objConnection As New SqlConnection(ConnectionString(Database))
            objConnection.Open()
            ' A transaction the caller passed in, at its default isolation level.
            Call New TransactionAccess(objConnection, objConnection.BeginTransaction()).Run(False)
            ' The rollback removed the Free row, so the count stays 0.
            Assert.That(FreeItems(), [Is].EqualTo(0))
            ' With Nothing passed, Run begins a transaction itself. Committing it leaves one Free
            ' row, and only this test calls spAddFreeItem, so the count is exactly 1.
            Call New TransactionAccess(objConnection, Nothing).Run(True)
            Assert.That(FreeItems(), [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub GetDataReadsListsAndXml()
        AddItem("Chart", 20D)
        Dim objDA As New DataAccessNet(ConnectionString(Database))

        ' A minimum price of 15 keeps Chart (20) and drops Fuel (6.5), Oil (12.25) and Free (0),
        ' so exactly one name comes back whichever tests ran first.
        Dim objList As DataSet = objDA.GetData("spGetItems", {New SqlParameter("@MinPrice", SqlDbType.Money) With {.Value = 15D}}, True)
        Assert.That(objList.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Name")), [Is].EquivalentTo({"Chart"}))
        ' The money column comes back as Decimal, so 20D compares equal.
        Assert.That(objList.Tables(0).Rows(0)("Price"), [Is].EqualTo(20D))
        Assert.That(objList.Tables(0).Rows(0)("Added"), [Is].EqualTo(New Date(2026, 12, 1, 9, 30, 0)))

        Dim objXml As DataSet = objDA.GetData("spGetItemsXml", {New SqlParameter("@MinPrice", SqlDbType.Money) With {.Value = 15D}})
        ' FOR XML RAW names each row element row, which is why the table is looked up as row.
        Assert.That(objXml.Tables("row").Rows(0)("Name"), [Is].EqualTo("Chart"))

        Dim objText As DataSet = objDA.GetData("SELECT Name FROM Items WHERE Name = 'Chart'", False, True)
        Assert.That(objText.Tables(0).Rows.Count, [Is].EqualTo(1))
        Dim objTextXml As DataSet = objDA.GetData("SELECT Name FROM Items WHERE Name = 'Chart' FOR XML RAW, XMLDATA", False)
        Assert.That(objTextXml.Tables("row").Rows(0)("Name"), [Is].EqualTo("Chart"))
    End Sub

    <Test>
    Public Sub AFailingProcedureReachesTheCaller()
        ' RAISERROR at severity 16 reaches the client as a SqlException carrying the message text.
        Dim objError As SqlException = Assert.Throws(Of SqlException)(Sub() Call New DataAccessNet(ConnectionString(Database)).ExecuteSP("spFailItem"))

        Assert.That(objError.Message, Does.Contain("Items are closed"))
        ' A missing procedure also fails as a SqlException, and its message names the procedure.
        Assert.That(Assert.Throws(Of SqlException)(Sub() Call New DataAccessNet(ConnectionString(Database)).GetData("spMissing", True, True)).Message, Does.Contain("spMissing"))
        ' SqlClient keeps its own Source on SqlException; other errors carry the layer's name.
        Assert.That(Assert.Catch(Sub() Call New DataAccessNet(ConnectionString(Database)).GetData("spMarkItems", {})).Source, Does.EndWith("DataAccessNet.GetData"))
    End Sub

End Class
