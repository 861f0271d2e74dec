' Keeps one DataSet whose first table holds rows from spGetDisp, exposes the columns of the row
' picked by a cursor index, and writes every row back through spInsertDisp or spUpdateDisp.
' Get_By_ID or AddNew must run first, because every column property and Save read Tables(0). After
' that, Get_By_ID appends rows, Get_By_ZensaLioDispLink replaces the whole set, and State
' round-trips it as XML. The cursor m_lngCurrentRecord is shared state: the properties read it,
' and Save moves it row by row and leaves it on the last row.
Option Strict Off
Option Explicit On

Imports DataBrokerNet
Imports System.Data.SqlClient

Public Class dbo_Disp
    ''' <summary>
    ''' The working set. Only Tables(0) is ever used. The first Get_By_ID replaces it with a copy of
    ''' the procedure result, and Get_By_ZensaLioDispLink replaces it outright.
    ''' </summary>
    Private m_objDS As DataSet
    Private m_objAppSettings As dbo_AppSettings
    ''' <summary>
    ''' Row index used by the properties and BuildParamArray. Nothing checks it against the row
    ''' count.
    ''' </summary>
    Private m_lngCurrentRecord As Int32
    Private m_lngTotalRecordCount As Int32

    Public Sub New()
        m_objDS = New DataSet
        ' Supplies the connection string that AddNew and Save use. The other data methods take
        ' theirs as an argument.
        m_objAppSettings = New dbo_AppSettings
    End Sub

    ''' <summary>
    ''' Leaves the cursor where it was, so callers must set CurrentRecord to reach the new row. When
    ''' no row is passed, the ByRef argument receives the one created here.
    ''' </summary>
    Public Sub AddNew(Optional ByRef objRow As DataRow = Nothing)
        If m_objDS.Tables.Count = 0 Then
            ' Loads with ID -1 only to obtain the table schema when nothing has been loaded yet.
            ' The whole spGetDisp result is copied in, so any rows it returns come along too.
            Get_By_ID(-1, m_objAppSettings.ELDELIXConnectionString)
        End If

        If objRow Is Nothing Then
            objRow = m_objDS.Tables(0).NewRow
        End If
        ' A passed row must come from this table's NewRow. A row that already belongs to another
        ' table makes Rows.Add throw.
        m_objDS.Tables(0).Rows.Add(objRow)
    End Sub

    ''' <summary>
    ''' Builds the 16 procedure arguments from the row at m_lngCurrentRecord, so the cursor must be
    ''' set first. Save does that for each row.
    ''' </summary>
    Private Function BuildParamArray() As SqlClient.SqlParameter()
        Dim cmdParams(15) As SqlClient.SqlParameter
        Dim lngDispID As Long

        '@ReturnValue int = NULL,
        cmdParams(0) = BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        ' DispID must hold a number here, because a DBNull makes this conversion fail. A value of
        ' 0 marks an unsaved row, and its key becomes an output the procedure fills. Any other
        ' value, including the -1 that Get_By_ID gives a missing record, is sent as input and
        ' takes the update path in Save.
        lngDispID = m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DispID")
        If lngDispID = 0 Then
            '@DispID int = NULL,
            cmdParams(1) = BuildParameter("@DispID", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        Else
            '@DispID int = NULL,
            cmdParams(1) = BuildParameter("@DispID", SqlDbType.Int, 4, ParameterDirection.Input, lngDispID, False)
        End If

        '@Notes VARCHAR(5000) = NULL,
        cmdParams(2) = BuildParameter("@Notes", SqlDbType.VarChar, 5000, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Notes"), False)
        '@DispatchType SMALLINT = NULL,
        cmdParams(3) = BuildParameter("@DispatchType", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DispatchType"), False)
        '@AircraftID INT = NULL,
        cmdParams(4) = BuildParameter("@AircraftID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID"), False)
        '@DepartDate DATETIME = NULL,
        cmdParams(5) = BuildParameter("@DepartDate", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DepartDate"), False)
        '@DepartTime DATETIME = NULL,
        cmdParams(6) = BuildParameter("@DepartTime", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DepartTime"), False)
        '@ExpectedReturnDate DATETIME = NULL,
        cmdParams(7) = BuildParameter("@ExpectedReturnDate", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ExpectedReturnDate"), False)
        '@ExpectedReturnTime DATETIME = NULL,
        cmdParams(8) = BuildParameter("@ExpectedReturnTime", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ExpectedReturnTime"), False)
        '@ExpectedFlightHours FLOAT = NULL,
        cmdParams(9) = BuildParameter("@ExpectedFlightHours", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ExpectedFlightHours"), False)
        '@PilotID INT = NULL,
        cmdParams(10) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PilotID"), False)
        '@CustomerID INT = NULL,
        cmdParams(11) = BuildParameter("@CustomerID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("CustomerID"), False)
        '@InstructorID INT = NULL
        cmdParams(12) = BuildParameter("@InstructorID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("InstructorID"), False)
        '@Pending INT = NULL
        cmdParams(13) = BuildParameter("@Pending", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Pending"), False)
        '@ReservationID int = NULL
        cmdParams(14) = BuildParameter("@ReservationID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservationID"), False)
        '@LocationID int = NULL
        cmdParams(15) = BuildParameter("@LocationID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LocationID"), False)

        ' Save finds @ReturnValue and @DispID by name in the returned collection, not by position
        ' in this array.
        Return cmdParams
    End Function

    ''' <summary>
    ''' Sends every row in the table, changed or not, opening a new DataAccessNet per row. It
    ''' returns True or throws, never False.
    ''' </summary>
    Public Function Save() As Boolean
        Dim conData As DataAccessNet
        Dim cmdParams() As SqlClient.SqlParameter
        Dim colParams As SqlClient.SqlParameterCollection
        Dim intParam As Int16
        ' As an Int16 counter, intRecord limits the loop to 32767 rows; one more overflows the
        ' increment.
        Dim intRecord As Int16
        Dim strParamName As String
        Dim strParamValue As String
        Dim objPrimaryKey As Object

        Try
            'For each record in the dataset
            For intRecord = 0 To m_objDS.Tables(0).Rows.Count - 1
                'Set current record
                m_lngCurrentRecord = intRecord
                'Get the parameter array
                cmdParams = BuildParamArray()
                ' The key is captured before any output is copied back. The insert or update
                ' choice and the error text below therefore both match the procedure that actually
                ' ran.
                objPrimaryKey = m_objDS.Tables(0).Rows(intRecord)("DispID")
                conData = New DataAccessNet(m_objAppSettings.ELDELIXConnectionString)
                If objPrimaryKey = 0 Then
                    colParams = conData.ExecuteSP("spInsertDisp", cmdParams)
                Else
                    colParams = conData.ExecuteSP("spUpdateDisp", cmdParams)
                End If
                'Dispose of object
                conData = Nothing
                'Examine output parameters
                For intParam = 0 To colParams.Count - 1
                    If colParams(intParam).Direction = ParameterDirection.Output Then
                        ' Drops the leading "@" so the name matches a column. For example,
                        ' "@DispID" has 7 characters, Right keeps 6, and the result is "DispID".
                        strParamName = Right(colParams(intParam).ParameterName, Len(colParams(intParam).ParameterName) - 1)
                        strParamValue = colParams(intParam).Value
                        If strParamName = "ReturnValue" Then
                            ' Val returns 0 for non-numeric text, so only a numeric non-zero code
                            ' aborts. The abort stops the loop, and earlier rows stay written both
                            ' in the database and, with their new keys, in the DataSet.
                            If Val(strParamValue) <> 0 Then
                                If objPrimaryKey = 0 Then
                                    Err.Raise(CInt(strParamValue), , "Error, Could not Insert Record!")
                                Else
                                    Err.Raise(CInt(strParamValue), , "Error, Could not Update Record!")
                                End If
                            End If
                        Else
                            ' On an insert, @DispID is an output, so the new key is written into
                            ' the row. The next Save then sees a non-zero key and updates that row
                            ' instead of inserting it again.
                            m_objDS.Tables(0).Rows(intRecord).Item(strParamName) = strParamValue
                        End If
                    End If
                Next
            Next
            Save = True
        Catch ex As Exception
            ' Adds the method name to Source before rethrowing. Throw ex restarts the stack trace
            ' at this line.
            ex.Source = ex.Source & " :dboDisp.Save"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the shared m_objDS itself, not a copy, and does not move the cursor. Only the first
    ''' result row is used when appending.
    ''' </summary>
    Public Function Get_By_ID(ByVal lngDispID As Int32, ByVal strConnectionString As String) As DataSet
        Dim cmdParams(0) As SqlClient.SqlParameter
        Dim conData As DataAccessNet
        Dim objTempDS As DataSet
        Dim intCount As Int32
        Dim NewRow As DataRow

        Try
            cmdParams(0) = BuildParameter("@DispID", SqlDbType.Int, 4, ParameterDirection.Input, lngDispID, False)
            conData = New DataAccessNet(strConnectionString)
            objTempDS = conData.GetData("spGetDisp", cmdParams, True)
            'Dispose of object
            conData = Nothing

            If m_objDS.Tables.Count = 0 Then
                ' On the first load, the result's schema and all its rows become the working set.
                m_objDS = objTempDS.Copy
            Else
                'Add a new row to the current batch of records
                NewRow = m_objDS.Tables(0).NewRow
                If objTempDS.Tables(0).Rows.Count > 0 Then
                    ' Copies by column position, not by name, so spGetDisp must return at least as
                    ' many columns as the working table, in the same order.
                    For intCount = 0 To NewRow.Table.Columns.Count - 1
                        NewRow.Item(intCount) = objTempDS.Tables(0).Rows(0).Item(intCount)
                    Next
                Else
                    ' If no record is found, the appended row keeps its column defaults, and only
                    ' DispID is set, to -1.
                    NewRow.Item("DispID") = -1
                End If
                m_objDS.Tables(0).Rows.Add(NewRow)
            End If

            Get_By_ID = m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboDisp.Get_By_ID"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Discards every loaded and unsaved row. The cursor keeps its old value, which can then point
    ''' past the new rows.
    ''' </summary>
    Public Function Get_By_ZensaLioDispLink(ByVal strConnectionString As String) As DataSet
        Try
            Dim conData As DataAccessNet

            conData = New DataAccessNet(strConnectionString)
            m_objDS = conData.GetData("spGetDispByZensaLioDispLink", True, True)
            'Dispose of object
            conData = Nothing

            Get_By_ZensaLioDispLink = m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboDisp.Get_By_ZensaLioDispLink"
            Throw ex
        End Try
    End Function

    Public Function Delete(ByVal lngDispID As Int32, ByVal strConnectionString As String) As Boolean
        Dim cmdParams(1) As SqlClient.SqlParameter
        Dim conData As DataAccessNet

        Try
            cmdParams(0) = BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
            cmdParams(1) = BuildParameter("@DispID", SqlDbType.Int, 4, ParameterDirection.Input, lngDispID, False)
            conData = New DataAccessNet(strConnectionString)
            ' True only when the procedure reports success through @ReturnValue. The matching row
            ' stays in m_objDS.
            conData.ExecuteSP("spDeleteDisp", cmdParams)
            'Dispose of object
            conData = Nothing

            ' Reads the status from the same parameter object that was passed in, rather than from
            ' a returned collection as Save does.
            Delete = (cmdParams(0).Value = 0)
        Catch ex As Exception
            ex.Source = ex.Source & " :dboDisp.Delete"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the procedure with no arguments. It returns True, or throws on failure.
    ''' </summary>
    Public Function DeleteZensaLioDispLink(ByVal strConnectionString As String) As Boolean
        Try
            Dim conData As DataAccessNet

            conData = New DataAccessNet(strConnectionString)
            conData.ExecuteSP("spDeleteZensaLioDispLink")
            'Dispose of object
            conData = Nothing

            DeleteZensaLioDispLink = True
        Catch ex As Exception
            ex.Source = ex.Source & " :dboDisp.DeleteZensaLioDispLink"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Any index outside 0 to RecordCount - 1 makes every column property throw when the Rows
    ''' indexer is reached.
    ''' </summary>
    Public Property CurrentRecord() As Int32
        Get
            CurrentRecord = m_lngCurrentRecord
        End Get
        Set(ByVal Value As Int32)
            m_lngCurrentRecord = Value
        End Set
    End Property

    ''' <summary>
    ''' Safe before any load, unlike the column properties, which throw until Tables(0) exists.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Int32
        Get
            If m_objDS.Tables.Count = 0 Then
                RecordCount = 0
            Else
                RecordCount = m_objDS.Tables(0).Rows.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exposed as String over a numeric column, so values convert late-bound in both directions.
    ''' Setting "0" makes the next Save insert the row.
    ''' </summary>
    Public Property DispID() As String
        Get
            DispID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DispID")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DispID") = Value
        End Set
    End Property
    ''' <summary>
    ''' Each getter converts the stored object implicitly, so a DBNull column value throws instead
    ''' of returning Nothing or an empty string.
    ''' </summary>
    Public Property Notes() As String
        Get
            Notes = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("Notes")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("Notes") = Value
        End Set
    End Property
    Public Property DispatchType() As Int16
        Get
            DispatchType = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DispatchType")
        End Get
        Set(ByVal Value As Int16)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DispatchType") = Value
        End Set
    End Property
    Public Property AircraftID() As Int32
        Get
            AircraftID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("AircraftID")
        End Get
        Set(ByVal Value As Int32)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("AircraftID") = Value
        End Set
    End Property
    ''' <summary>
    ''' Date and time values travel as strings. On set, the DataRow converts them to the column's
    ''' type, and text it cannot parse throws there.
    ''' </summary>
    Public Property DepartDate() As String
        Get
            DepartDate = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DepartDate")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DepartDate") = Value
        End Set
    End Property
    Public Property DepartTime() As String
        Get
            DepartTime = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DepartTime")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DepartTime") = Value
        End Set
    End Property
    Public Property ExpectedReturnDate() As String
        Get
            ExpectedReturnDate = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedReturnDate")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedReturnDate") = Value
        End Set
    End Property
    Public Property ExpectedReturnTime() As String
        Get
            ExpectedReturnTime = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedReturnTime")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedReturnTime") = Value
        End Set
    End Property
    ''' <summary>
    ''' BuildParamArray sends this column as SqlDbType.Float, while the property reads and writes it
    ''' as Decimal.
    ''' </summary>
    Public Property ExpectedFlightHours() As Decimal
        Get
            ExpectedFlightHours = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedFlightHours")
        End Get
        Set(ByVal Value As Decimal)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ExpectedFlightHours") = Value
        End Set
    End Property
    Public Property LocationID() As Int32
        Get
            LocationID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("LocationID")
        End Get
        Set(ByVal Value As Int32)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("LocationID") = Value
        End Set
    End Property
    Public Property PilotID() As Int32
        Get
            PilotID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID")
        End Get
        Set(ByVal Value As Int32)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID") = Value
        End Set
    End Property
    Public Property CustomerID() As Int32
        Get
            CustomerID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CustomerID")
        End Get
        Set(ByVal Value As Int32)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CustomerID") = Value
        End Set
    End Property
    Public Property InstructorID() As Int32
        Get
            InstructorID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("InstructorID")
        End Get
        Set(ByVal Value As Int32)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("InstructorID") = Value
        End Set
    End Property
    Public Property Pending() As Int16
        Get
            Pending = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("Pending")
        End Get
        Set(ByVal Value As Int16)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("Pending") = Value
        End Set
    End Property
    ''' <summary>
    ''' The property is Int64, but BuildParamArray sends this value as SqlDbType.Int.
    ''' </summary>
    Public Property ReservationID() As Int64
        Get
            ReservationID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ReservationID")
        End Get
        Set(ByVal Value As Int64)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("ReservationID") = Value
        End Set
    End Property

    ''' <summary>
    ''' GetXml writes data only, without the schema.
    ''' </summary>
    Public Property State() As String
        Get
            State = m_objDS.GetXml
        End Get
        Set(ByVal Value As String)
            ' ReadXml adds the XML rows to whatever m_objDS already holds rather than clearing it
            ' first. On an empty DataSet, it infers tables from the XML.
            m_objDS.ReadXml(New IO.StringReader(Value))
        End Set
    End Property
End Class
