' Keeps reservation rows in an in-memory DataSet, fills it from stored procedures through
' DataBrokerNet.DataAccessNet, and writes it back row by row. Every field property and
' BuildParamArray read the row at m_lngCurrentRecord in Tables(0), so a table must exist (from
' Get_By_ID, AddNew, a ZensaLioLink getter or the State setter) before they are used. Save walks
' all rows, moving that cursor as it goes. For each row it calls the insert procedure when
' RsvResvID is 0 and the update procedure otherwise, then copies output parameters back into the
' row. Delete and DeleteZensaLioRsvResvLink act on the database directly and leave the DataSet
' untouched.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Public Class dbo_RsvResv
    ''' <summary>
    ''' Tables(0) is the working table. The first Get_By_ID copies a result set into it, and the
    ''' ZensaLioLink getters replace it wholesale, dropping any unsaved rows.
    ''' </summary>
    Private m_objDS As New DataSet
    ''' <summary>
    ''' Supplies the connection string for AddNew and Save; the other data methods take theirs as a
    ''' parameter.
    ''' </summary>
    Private m_objAppSettings As New dbo_AppSettings

    ''' <summary>
    ''' Row index shared by all field properties and BuildParamArray. It is never range-checked, and
    ''' Save overwrites it.
    ''' </summary>
    Private m_lngCurrentRecord As Integer
    Private m_lngTotalRecordCount As Integer
    Public Sub AddNew(Optional ByRef objRow As DataRow = Nothing)
        Try
            ' With nothing loaded yet, fetching ID -1 makes Get_By_ID copy spGetRsvResv's result
            ' set, giving the table its columns before a row is added.
            If m_objDS.Tables.Count = 0 Then
                Get_By_ID(-1, m_objAppSettings.ELDELIXConnectionString)
            End If

            ' objRow is ByRef, so when none is passed the caller receives the new row and can fill
            ' its columns directly. A row supplied by the caller must come from this table's
            ' NewRow, or Rows.Add throws.
            If objRow Is Nothing Then
                objRow = m_objDS.Tables(0).NewRow
            End If

            ' The cursor is not moved to the new row. To edit it through the properties, set
            ' CurrentRecord to RecordCount - 1.
            m_objDS.Tables(0).Rows.Add(objRow)

        Catch ex As Exception
            ' Tags the exception's Source with the class and method before rethrowing; the other
            ' methods follow the same pattern.
            ex.Source = ex.Source & " :dboRsvResv.AddNew"
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' A value of 0 is treated as "not given" and replaced by the cursor, so row 0 is removed only
    ''' while the cursor is 0. Because the parameter is ByRef, the caller's variable receives the
    ''' index actually used.
    ''' </summary>
    Public Sub RemoveRow(Optional ByRef lngCurrentRecord As Long = 0)
        Try
            If lngCurrentRecord = 0 Then
                lngCurrentRecord = m_lngCurrentRecord
            End If
            If m_objDS.Tables.Count > 0 Then
                ' RemoveAt drops the row from the collection outright. Nothing reaches the
                ' database, and Save simply no longer sees the row; the cursor is not adjusted.
                m_objDS.Tables(0).Rows.RemoveAt(CInt(lngCurrentRecord))
            End If
        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.RemoveRow"
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Builds the 11 parameters for the insert and update procedures from the row at the cursor,
    ''' which is why Save sets the cursor first.
    ''' </summary>
    Private Function BuildParamArray() As SqlParameter()
        Dim [ParamArray](10) As SqlParameter


        ' Save reads this output after execution; any nonzero value is raised as an error.
        [ParamArray](0) = BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        Dim lngRsvResvID As Long = m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvResvID")
        ' Only exactly 0 selects output direction, letting the insert procedure hand back the new
        ' ID. The -1 that Get_By_ID puts in blank rows goes out as an input value instead.
        If lngRsvResvID = 0 Then
            [ParamArray](1) = BuildParameter("@RsvResvID", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        Else
            [ParamArray](1) = BuildParameter("@RsvResvID", SqlDbType.Int, 4, ParameterDirection.Input, lngRsvResvID, False)
        End If
        [ParamArray](2) = BuildParameter("@Notes", SqlDbType.VarChar, 1000, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Notes"), False)

        [ParamArray](3) = BuildParameter("@ReservedObjectID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectID"), False)
        [ParamArray](4) = BuildParameter("@StartDateTime", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("StartDateTime"), False)
        [ParamArray](5) = BuildParameter("@EndDateTime", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EndDateTime"), False)
        [ParamArray](6) = BuildParameter("@CustomerID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("CustomerID"), False)
        [ParamArray](7) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PilotID"), False)
        [ParamArray](8) = BuildParameter("@DualReservationOtherID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DualReservationOtherID"), False)
        [ParamArray](9) = BuildParameter("@RsvStatus", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvStatus"), False)
        [ParamArray](10) = BuildParameter("@ReservedObjectIsAircraft", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectIsAircraft"), False)

        ' Assigning to the function name sets the return value.
        BuildParamArray = [ParamArray]

    End Function

    ''' <summary>
    ''' Returns True when every row is processed; a failure raises an exception rather than
    ''' returning False.
    ''' </summary>
    Public Function Save() As Boolean
        Try

            Dim intRowCount As Integer = m_objDS.Tables(0).Rows.Count
            Dim intCount As Short
            ' intCount is a Short, which bounds the number of rows this loop can walk to 32767.
            For intCount = 0 To intRowCount - 1
                ' Moves the shared cursor so the properties and BuildParamArray read this row.
                ' After the loop it is left on the last row.
                m_lngCurrentRecord = intCount
                ' Rows missing a reserved object or pilot are skipped without error. For example,
                ' a DBNull PilotID becomes "" through ToString, Val("") is 0, and the row is
                ' skipped.
                If Me.ReservedObjectID = 0 Or Val(Me.PilotID) = 0 Then
                    Continue For
                End If

                Dim [ParamArray]() As SqlParameter = BuildParamArray()

                ' Read before execution, so the insert-or-update decision and the error message
                ' use the ID as it was before any output is copied in.
                Dim lngRsvResvID As Object = m_objDS.Tables(0).Rows(intCount)("RsvResvID")
                ' A fresh data-access object is created for each saved row.
                Dim objDA As New DataBrokerNet.DataAccessNet(m_objAppSettings.ELDELIXConnectionString)
                Dim arParamValues As SqlParameterCollection

                ' Under Option Strict Off the Object is compared numerically, so a stored 0 takes
                ' the insert path.
                If lngRsvResvID = 0 Then
                    arParamValues = objDA.ExecuteSP("spInsertRsvResv", [ParamArray])
                Else
                    arParamValues = objDA.ExecuteSP("spUpdateRsvResv", [ParamArray])
                End If
                objDA = Nothing

                Dim intParam As Short
                Dim strParamName As String
                Dim strParamValue As String

                ' Only parameters marked Output are examined: ReturnValue always, and RsvResvID
                ' only on inserts.
                For intParam = 0 To arParamValues.Count - 1
                    If arParamValues.Item(intParam).Direction = ParameterDirection.Output Then
                        ' Drops the leading character, so "@RsvResvID" becomes "RsvResvID",
                        ' matching both the special name below and the column name.
                        strParamName = Right(arParamValues.Item(intParam).ParameterName, Len(arParamValues.Item(intParam).ParameterName) - 1)
                        strParamValue = arParamValues.Item(intParam).Value
                        If strParamName = "ReturnValue" Then 'This is a special parameter name...the return value of the stored procedure
                            ' A failure on one row raises through the Catch below and stops the
                            ' loop. Rows handled before it have already been sent to the database.
                            If Val(strParamValue) <> 0 Then
                                'spUpdate/Insert sprocs return 0 upon success and a negative error number upon failure
                                If lngRsvResvID = 0 Then
                                    Err.Raise(CInt(strParamValue), , "Error, Could not Insert Record!")
                                Else
                                    Err.Raise(CInt(strParamValue), , "Error, Could not Update Record!")
                                End If
                            End If
                        Else
                            'Update dataset with output parameters
                            m_objDS.Tables(0).Rows(intCount).Item(strParamName) = strParamValue
                        End If
                    End If
                Next intParam
            Next intCount


            Return True

        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.Save"
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' On the first load, the whole result set is copied in. Later calls append one row, copying
    ''' values by column position from the first returned row, so both tables must share column
    ''' order. The returned DataSet is the class's own, so changes made to it by the caller change
    ''' this object's state.
    ''' </summary>
    Public Function Get_By_ID(ByVal lngRsvResvID As Integer, ByVal strConnectionString As String) As DataSet
        Dim rtnDS As New DataSet
        Dim arParams(0) As SqlParameter
        Dim intCount As Integer

        Dim myDataRow As DataRow
        Try

            arParams(0) = BuildParameter("@RsvResvID", SqlDbType.Int, 4, ParameterDirection.Input, lngRsvResvID, False)

            Dim objDA As New DataBrokerNet.DataAccessNet(strConnectionString)
            rtnDS = objDA.GetData("spGetRsvResv", arParams, True)
            objDA = Nothing

            If m_objDS.Tables.Count = 0 Then
                ' Copy takes both structure and rows, so m_objDS does not share tables with rtnDS.
                m_objDS = rtnDS.Copy
            Else

                myDataRow = m_objDS.Tables(0).NewRow()
                If rtnDS.Tables(0).Rows.Count > 0 Then
                    ' Loops over this table's columns and reads the same ordinal from the result;
                    ' a result with fewer columns throws here.
                    For intCount = 0 To myDataRow.Table.Columns.Count - 1
                        myDataRow.Item(intCount) = rtnDS.Tables(0).Rows(0).Item(intCount)
                    Next
                Else 'return just a blank row
                    ' When no record matched, a row is still appended: RsvResvID is set to -1 and
                    ' the other columns keep their defaults.
                    myDataRow("RsvResvID") = -1
                End If
                m_objDS.Tables(0).Rows.Add(myDataRow)
            End If
            Return m_objDS

        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.Get_By_ID"
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Replaces the whole DataSet with the procedure's result; the cursor keeps its old value and
    ''' may now point past the end.
    ''' </summary>
    Public Function Get_By_ZensaLioLink(ByVal strConnectionString As String) As DataSet
        Try


            Dim objDA As New DataBrokerNet.DataAccessNet(strConnectionString)
            m_objDS = objDA.GetData("spGetRsvResvByZensaLioLink", True, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.Get_By_ZensaLioLink"
            Throw ex
        End Try
    End Function
    Public Function Get_By_ZensaLioLink_For_Delete(ByVal strConnectionString As String) As DataSet
        Try

            Dim objDA As New DataBrokerNet.DataAccessNet(strConnectionString)
            m_objDS = objDA.GetData("spGetRsvResvDeletedByZensaLioLink", True, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.Get_By_ZensaLioLink"
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Deletes by ID in the database without touching loaded rows. Success is judged by the
    ''' ReturnValue output read back from the parameter that was passed in, with 0 meaning True.
    ''' </summary>
    Public Function Delete(ByVal lngRsvResvID As Integer, ByVal strConnectionString As String) As Boolean
        Dim arParams(1) As SqlParameter

        Try
            arParams(0) = BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
            arParams(1) = BuildParameter("@RsvResvID", SqlDbType.Int, 4, ParameterDirection.Input, lngRsvResvID, False)
            Dim objDA As New DataBrokerNet.DataAccessNet(strConnectionString)
            objDA.ExecuteSP("spDeleteRsvResv", arParams)
            objDA = Nothing

            Return (arParams(0).Value = 0)
        Catch ex As Exception
            ex.Source = ex.Source & " :dboRsvResv.Delete"
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Runs the procedure with no parameters and returns True unless it throws.
    ''' </summary>
    Public Function DeleteZensaLioRsvResvLink(ByVal strConnectionString As String) As Boolean
        Try
            Dim objDA As New DataBrokerNet.DataAccessNet(strConnectionString)
            objDA.ExecuteSP("spDeleteZensaLioRsvResvLink")
            objDA = Nothing

            Return True
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.DeleteZensaLioRsvResvLink"
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Setting an index outside the table makes the next field property access throw.
    ''' </summary>
    Public Property CurrentRecord() As Integer
        Get
            Return m_lngCurrentRecord
        End Get
        Set(ByVal Value As Integer)
            m_lngCurrentRecord = Value
        End Set
    End Property
    ''' <summary>
    ''' The only row-related member usable before anything is loaded, because it checks for a table
    ''' first.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            If m_objDS.Tables.Count = 0 Then
                RecordCount = 0
            Else
                RecordCount = m_objDS.Tables(0).Rows.Count
            End If
        End Get
    End Property
    ''' <summary>
    ''' The raw column value is converted to String, so a DBNull here raises InvalidCastException.
    ''' Notes, PilotID and the other ToString-based properties return "" instead.
    ''' </summary>
    Public Property RsvResvID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvResvID")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvResvID") = Value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Notes").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Notes") = Value
        End Set
    End Property
    Public Property ReservedObjectID() As Integer
        Get
            ' Val turns the column value into a Double, which is then narrowed to Integer. Save
            ' relies on a result of 0 to skip a row.
            Return Val(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectID"))
        End Get
        Set(ByVal Value As Integer)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectID") = Value
        End Set
    End Property
    Public Property StartDateTime() As String
        Get
            ' Returned without ToString, so a DBNull start time raises on conversion; EndDateTime
            ' behaves the same way.
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("StartDateTime")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("StartDateTime") = Value
        End Set
    End Property
    Public Property EndDateTime() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EndDateTime")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EndDateTime") = Value
        End Set
    End Property
    Public Property PilotID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PilotID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PilotID") = Value
        End Set
    End Property
    Public Property CustomerID() As Integer
        Get
            ' CInt throws on DBNull, so this getter needs the column filled; the CShort getters
            ' below share this requirement.
            Return CInt(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("CustomerID"))
        End Get
        Set(ByVal Value As Integer)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("CustomerID") = Value
        End Set
    End Property
    Public Property InstructorID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("InstructorID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("InstructorID") = Value
        End Set
    End Property
    Public Property MechanicID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("MechanicID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("MechanicID") = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only: the value comes from loaded data and is not among the parameters Save sends.
    ''' </summary>
    Public ReadOnly Property PlaneID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PlaneID").ToString
        End Get
    End Property
    Public ReadOnly Property PlaneLocationID() As Integer
        Get
            ' A DBNull location is reported as 0 rather than throwing; the instructor and mechanic
            ' location properties do the same.
            If m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PlaneLocationID") Is DBNull.Value Then
                Return 0
            Else
                Return CInt(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PlaneLocationID"))
            End If
        End Get
    End Property
    Public ReadOnly Property InstructorLocationID() As Integer
        Get
            If m_objDS.Tables(0).Rows(m_lngCurrentRecord)("InstructorLocationID") Is DBNull.Value Then
                Return 0
            Else
                Return CInt(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("InstructorLocationID"))
            End If
        End Get
    End Property
    Public ReadOnly Property MechanicLocationID() As Integer
        Get
            If m_objDS.Tables(0).Rows(m_lngCurrentRecord)("MechanicLocationID") Is DBNull.Value Then
                Return 0
            Else
                Return CInt(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("MechanicLocationID"))
            End If
        End Get
    End Property
    Public Property DualReservationOtherID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DualReservationOtherID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("DualReservationOtherID") = Value
        End Set
    End Property
    Public Property RsvStatus() As Short
        Get
            Return CShort(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvStatus"))
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RsvStatus") = Value
        End Set
    End Property
    Public Property ReservedObjectIsAircraft() As Short
        Get
            Return CShort(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectIsAircraft"))
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ReservedObjectIsAircraft") = Value
        End Set
    End Property
    Public Property ActionID() As Short
        Get
            Return CShort(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ActionID"))
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ActionID") = Value
        End Set
    End Property
    ''' <summary>
    ''' GetXml writes the data without a schema. Reading that text back into an empty DataSet
    ''' therefore infers string columns, while reading into a loaded one adds rows to the existing
    ''' tables. The cursor is left as it was.
    ''' </summary>
    Public Property State() As String
        Get
            Return m_objDS.GetXml()
        End Get
        Set(ByVal Value As String)
            m_objDS.ReadXml(New IO.StringReader(Value))
        End Set
    End Property
End Class
