Imports System.Data.SqlClient

''' <summary>
''' GetData and ExecuteSP each open their own connection from the connection string, except that the
''' name-only ExecuteSP runs on the connection of the current transaction when there is one. The
''' transaction methods work only on the connection passed in.
''' </summary>
Public Class DataAccessNet
    ''' <summary>create DataAccess-oriented object which holds established connection for the connection object </summary>
    ''' <param name="pobjConnection">open connection to a database</param>
    ''' <param name="pobjTransaction">pass transaction object to allow for transaction model</param>
    ''' <param name="pstrConnection">pass connection string to allow to create new dedicated connection object</param>
    Public Sub New(ByRef pobjConnection As SqlConnection, _
                   ByRef pobjTransaction As SqlTransaction, _
                   ByVal pstrConnection As String)
        ' Only references are stored. This class never closes the passed connection, so the caller
        ' stays responsible for it.
        mobjConnection = pobjConnection
        mobjTransaction = pobjTransaction
        mstrConnectionString = pstrConnection

    End Sub
    ''' <summary>create DataAccess-oriented object which holds established connection for the connection object </summary>
    ''' <param name="pobjConnection">open connection to a database</param>
    ''' <param name="pobjTransaction">pass transaction object to allow for transaction model</param>
    Public Sub New(ByRef pobjConnection As SqlConnection, _
                  ByRef pobjTransaction As SqlTransaction)
        mobjConnection = pobjConnection
        mobjTransaction = pobjTransaction
    End Sub
    ''' <summary>create DataAccess-oriented object which holds established connection for the connection object </summary>
    ''' <param name="pobjConnection">open connection to a database</param>
    Public Sub New(ByRef pobjConnection As SqlConnection)
        mobjConnection = pobjConnection
    End Sub
    ''' <summary>create DataAccess-oriented object which uses connection string for each operation ( new opens and close connection for every call)</summary>
    ''' <param name="pstrConnection">connection string to access the source</param>
    Public Sub New(ByVal pstrConnection As String)
        ' Without this constructor the connection string stays Nothing, so GetData and ExecuteSP
        ' cannot open a connection.
        mstrConnectionString = pstrConnection
    End Sub
    ''' <summary>protected properties</summary>
    Protected mobjConnection As SqlConnection
    Protected mstrConnectionString As String
    Protected mobjTransaction As SqlTransaction

    ''' <summary>abort current transaction</summary>
    Protected Sub AbortTransaction()
        Try
            ' The transaction is rolled back whatever its isolation level, whether BeginTransaction
            ' started it or the caller passed it in. With no transaction set, this raises
            ' NullReferenceException.
            mobjTransaction.Rollback()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>Begin transaction</summary>
    Protected Sub BeginTransaction()
        Try
            ' Starting a transaction needs an open connection, so a closed one is opened first. It
            ' stays open afterwards.
            If mobjConnection.State <> ConnectionState.Open Then
                mobjConnection.Open()
            End If

            ' Replaces any earlier transaction reference, so commit or abort the previous
            ' transaction before calling again.
            mobjTransaction = mobjConnection.BeginTransaction(IsolationLevel.ReadUncommitted)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>commit current transaction </summary>
    Protected Sub CommitTransaction()
        Try
            ' Raises NullReferenceException if no transaction was begun or passed in.
            mobjTransaction.Commit()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>Executes SELECT-wise query, allows to fill DataSet container</summary>
    ''' <param name="pstrStoredProcedure">stored procedure name</param>
    ''' <param name="pobjParameters">procedure input parameters</param>
    ''' <param name="pblnIsList">shall return be treated as LIST </param>
    ''' <returns>DataSet</returns>
    Public Function GetData(ByVal pstrStoredProcedure As String, _
                            ByVal pobjParameters() As SqlParameter, _
                            Optional ByVal pblnIsList As Boolean = False) As DataSet

        ' A new connection is made for each call and closed in Finally on success and failure
        ' alike.
        Dim lobjConnection As New SqlConnection(mstrConnectionString)
        Dim lobjCommand As New SqlCommand
        Dim lobjAdapter As SqlDataAdapter
        Dim lobjReturnData As New DataSet

        Try
            With lobjConnection
                If .State <> ConnectionState.Open Then
                    .Open()
                End If
            End With

            With lobjCommand
                .CommandText = pstrStoredProcedure
                .Connection = lobjConnection
                .CommandType = CommandType.StoredProcedure
            End With

            ' Pass an empty array when the procedure has no parameters; Nothing fails inside
            ' BuildParams.
            Call BuildParams(lobjCommand, pobjParameters)

            ' List mode fills plain tables through an adapter; otherwise the result is read as XML
            ' into the data set.
            If pblnIsList Then
                lobjAdapter = New SqlDataAdapter(lobjCommand)
                lobjAdapter.Fill(lobjReturnData)
            Else
                ' The command must return XML, such as from FOR XML. Fragment mode accepts several
                ' top-level elements, such as one element per row.
                lobjReturnData.ReadXml(lobjCommand.ExecuteXmlReader, XmlReadMode.Fragment)
            End If
        Catch ex As Exception
            ' Appends the method name to the exception source so the failing layer can be traced.
            ex.Source = ex.Source & "DataAccessNet.GetData"
            Throw ex
        Finally
            If lobjConnection.State = ConnectionState.Open Then
                lobjConnection.Close()
            End If

            lobjConnection = Nothing
            lobjCommand = Nothing
        End Try

        ' ReadXml leaves loaded rows in the Added state; accepting marks them Unchanged so the
        ' result does not look like pending inserts.
        lobjReturnData.AcceptChanges()
        Return lobjReturnData
    End Function
    ''' <summary>Executes SELECT-wise query, allows to fill DataSet container</summary>
    ''' <param name="pstrSQL">SQL CODE to be executed or pass stored procedure name</param>
    ''' <param name="pblnIsProc">shall SQL passed to method as text will be treated as stored procedure </param>
    ''' <param name="pblnIsList">shall return be treated as LIST </param>
    ''' <returns>DataSet object with requested data</returns>
    Public Function GetData(ByVal pstrSQL As String, _
                            ByVal pblnIsProc As Boolean, _
                            Optional ByVal pblnIsList As Boolean = False) As DataSet

        Dim lobjConnection As New SqlConnection(mstrConnectionString)
        Dim lobjCommand As New SqlCommand
        Dim lobjAdapter As SqlDataAdapter
        Dim lobjReturnData As New DataSet

        Try
            With lobjConnection
                If .State <> ConnectionState.Open Then
                    .Open()
                End If
            End With

            With lobjCommand
                .CommandText = pstrSQL
                .Connection = lobjConnection
                If pblnIsProc Then
                    .CommandType = CommandType.StoredProcedure
                Else
                    .CommandType = CommandType.Text
                End If
            End With

            If pblnIsList Then
                lobjAdapter = New SqlDataAdapter(lobjCommand)
                lobjAdapter.Fill(lobjReturnData)
            Else
                lobjReturnData.ReadXml(lobjCommand.ExecuteXmlReader, XmlReadMode.Fragment)
            End If
        Catch ex As Exception
            ex.Source = ex.Source & "DataAccessNet.GetData"
            Throw ex
        Finally
            If lobjConnection.State = ConnectionState.Open Then
                lobjConnection.Close()
            End If

            lobjConnection = Nothing
            lobjCommand = Nothing
        End Try

        lobjReturnData.AcceptChanges()
        Return lobjReturnData
    End Function

    ''' <summary>execute stored procedure</summary>
    ''' <param name="pstrStoredProcedure">sp name</param>
    ''' <param name="pobjParameters">input parameters</param>
    Public Function ExecuteSP(ByVal pstrStoredProcedure As String, _
                              ByVal pobjParameters() As SqlParameter) As SqlParameterCollection

        Dim lobjCommand As New SqlCommand
        Dim lobjConnection As New SqlConnection(mstrConnectionString)
        Try
            With lobjConnection
                If .State <> ConnectionState.Open Then
                    .Open()
                End If
            End With

            With lobjCommand
                .CommandText = pstrStoredProcedure
                .Connection = lobjConnection
                .CommandType = CommandType.StoredProcedure
            End With

            Call BuildParams(lobjCommand, pobjParameters)

            ' Output and return-value parameters are filled once ExecuteNonQuery completes.
            lobjCommand.ExecuteNonQuery()
        Catch ex As Exception
            ex.Source = ex.Source & " :DataAccessNet.ExecuteSP :sp=" & pstrStoredProcedure
            Throw ex
        Finally
            If lobjConnection.State = ConnectionState.Open Then
                lobjConnection.Close()
            End If

            lobjConnection = Nothing
        End Try

        ' The collection stays readable after the connection closes, so callers read output values
        ' from it. It holds the caller's own parameter objects.
        Return lobjCommand.Parameters
    End Function

    ''' <summary>execute stored procedure in the current transaction, on its connection, or else on a new connection built from the connection string</summary>
    ''' <param name="pstrStoredProcedure">sp name</param>
    ''' <returns>sql parameter collection with output parameters set</returns>
    Public Function ExecuteSP(ByVal pstrStoredProcedure As String) As SqlParameterCollection

        Dim lobjCommand As New SqlCommand
        ' A command can join a transaction only on the transaction's own connection, which stays open
        ' for the caller afterwards.
        Dim lobjConnection As SqlConnection = If(mobjTransaction Is Nothing, New SqlConnection(mstrConnectionString), mobjTransaction.Connection)


        Try
            With lobjConnection
                If .State <> ConnectionState.Open Then
                    .Open()
                End If
            End With

            With lobjCommand
                .CommandText = pstrStoredProcedure
                .Connection = lobjConnection
                .Transaction = mobjTransaction
                .CommandType = CommandType.StoredProcedure

            End With
            lobjCommand.ExecuteNonQuery()
        Catch ex As Exception
            ex.Source = ex.Source & "DataAccessNet.ExecuteSP"
            Throw ex
        Finally
            If mobjTransaction Is Nothing AndAlso lobjConnection.State = ConnectionState.Open Then
                lobjConnection.Close()
            End If

            lobjConnection = Nothing
        End Try

        Return lobjCommand.Parameters

    End Function

    ''' <summary>setup SQL command parameters, if any</summary>
    ''' <param name="pobjCommand">SQL command object reference</param>
    ''' <param name="pobjParms">SQL parameters array</param>
    Private Sub BuildParams(ByRef pobjCommand As SqlCommand, ByVal pobjParms() As SqlParameter)

        Dim lobjParam As SqlParameter
        Try
            ' Each parameter object is added to the command as is. A SqlParameter can belong to
            ' only one collection, so pass fresh parameter objects on every call rather than
            ' reusing an array.
            For Each lobjParam In pobjParms
                pobjCommand.Parameters.Add(lobjParam)
            Next
        Catch ex As Exception
            ex.Source &= "DataAccessNet.BuildParams"
            Throw ex

        End Try

    End Sub

End Class
