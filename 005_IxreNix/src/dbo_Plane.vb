' Holds aircraft records in one DataSet and moves them to and from the database through stored
' procedures. The loader methods fill table 0, the properties read and write columns of the row
' that CurrentRecord selects, and Save and SaveMaintTimes send every row back and copy output
' parameters into the rows. All members share the buffer and the row index, so callers must load
' rows or call AddNew first, then set CurrentRecord, then use the properties. Get_By_ID appends to
' the buffer, while the other loaders replace it.
Imports DataBrokerNet

Public Class dbo_Plane
    ''' <summary>
    ''' The shared row buffer. Every property and both save methods work on Tables(0) of this
    ''' DataSet, so a table must be loaded before they are used.
    ''' </summary>
    Private m_objDS As New DataSet
    ''' <summary>
    ''' Supplies the connection string that AddNew, Save and SaveMaintTimes use. The loader and
    ''' delete methods use the string the caller passes instead.
    ''' </summary>
    Private m_objAppSettings As New dbo_AppSettings
    ''' <summary>
    ''' Index of the row that properties and the parameter builders read. Loaders do not reset it,
    ''' so after a reload it can point past the end of a shorter table.
    ''' </summary>
    Private m_lngCurrentRecord As Integer
    Private m_lngTotalRecordCount As Integer

    ''' <summary>
    ''' Appends a row to table 0. If the caller passes no row, a blank row is created and returned
    ''' through the ByRef argument so the caller can fill it.
    ''' </summary>
    Public Sub AddNew(Optional ByRef objRow As DataRow = Nothing)
        ' When no table exists yet, it is built by loading ID -1 through Get_By_ID, so NewRow gets
        ' the spGetPlane columns. Whatever rows that load returns also become part of the buffer.
        If m_objDS.Tables.Count = 0 Then Get_By_ID(-1, m_objAppSettings.ELDELIXConnectionString)
        If objRow Is Nothing Then
            objRow = m_objDS.Tables(0).NewRow
        End If
        m_objDS.Tables(0).Rows.Add(objRow)
    End Sub

    ''' <summary>
    ''' Builds the 12 parameters for spInsertAirc or spUpdateAirc from the row at
    ''' m_lngCurrentRecord. Parameter names match column names after the "@", which Save relies on
    ''' to copy outputs back.
    ''' </summary>
    Private Function BuildParamArray() As SqlClient.SqlParameter()
        Dim params(11) As System.Data.SqlClient.SqlParameter

        params(0) = modCommon.BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output)

        ' A DBNull AircraftID also gives "" from ToString, so a new row with no ID takes the
        ' output branch.
        Select Case m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID").ToString
            Case ""
                ' For a new row, AircraftID is an output parameter so the procedure can hand back
                ' the new key. Save then writes it into the row.
                params(1) = modCommon.BuildParameter("@AircraftID", SqlDbType.Int, 4, ParameterDirection.Output)
            Case Else
                params(1) = modCommon.BuildParameter("@AircraftID", SqlDbType.Int, 4, ParameterDirection.Input, CStr(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID")))
        End Select

        params(2) = modCommon.BuildParameter("@AircraftNumber", SqlDbType.VarChar, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftNumber"))
        params(3) = modCommon.BuildParameter("@AircraftTypeID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftTypeID"))
        params(4) = modCommon.BuildParameter("@RentalAircraft", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalAircraft"))
        params(5) = modCommon.BuildParameter("@RentalListPrice", SqlDbType.Money, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice"))
        params(6) = modCommon.BuildParameter("@RentalListPrice1", SqlDbType.Money, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice1"))
        params(7) = modCommon.BuildParameter("@EmptyWeight", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EmptyWeight"))
        params(8) = modCommon.BuildParameter("@LongMoment", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LongMoment"))
        params(9) = modCommon.BuildParameter("@UsefulLoad", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("UsefulLoad"))
        params(10) = modCommon.BuildParameter("@AircraftModel", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftModel"))
        params(11) = modCommon.BuildParameter("@AircraftMake", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftMake"))

        Return params

    End Function

    ''' <summary>
    ''' Builds the five parameters for spUpdateAircTime. Only ReturnValue is an output here, so no
    ''' column values are written back from this call.
    ''' </summary>
    Private Function BuildMaintTimeParamArray() As SqlClient.SqlParameter()
        Dim params(4) As System.Data.SqlClient.SqlParameter

        params(0) = modCommon.BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output)
        params(1) = modCommon.BuildParameter("@AircraftID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID"))
        params(2) = modCommon.BuildParameter("@HobbsTime", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("HobbsTime"))
        params(3) = modCommon.BuildParameter("@Tach1", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach1"))
        params(4) = modCommon.BuildParameter("@Tach2", SqlDbType.Float, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach2"))

        Return params

    End Function

    ''' <summary>
    ''' Sends every row in table 0 to the database, not only changed rows. A row with an empty
    ''' AircraftID is inserted, and any other row is updated. Returns True when all rows succeed.
    ''' Otherwise the first failure is rethrown, and rows before it have already been sent.
    ''' </summary>
    Public Function Save() As Boolean
        ' The counters are Int16, which limits these loops to 32,767 rows.
        Dim intColumnCounter As Int16, intRowCounter As Int16
        Dim objDA As DataAccessNet
        Dim params As SqlClient.SqlParameter()
        Dim colParams As SqlClient.SqlParameterCollection
        Dim strColumnName As String
        Dim strReturnValue As String
        Dim objAircraftID As Object


        Try
            For intRowCounter = 0 To m_objDS.Tables(0).Rows.Count - 1
                ' BuildParamArray reads the row at m_lngCurrentRecord, so the index is moved here.
                ' After the loop it stays on the last row.
                m_lngCurrentRecord = intRowCounter
                params = BuildParamArray()
                objAircraftID = m_objDS.Tables(0).Rows(intRowCounter)("AircraftID").ToString
                ' A new DataAccessNet is created for each row.
                objDA = New DataAccessNet(m_objAppSettings.ELDELIXConnectionString)
                If objAircraftID = "" Then
                    colParams = objDA.ExecuteSP("spInsertAirc", params)
                Else
                    colParams = objDA.ExecuteSP("spUpdateAirc", params)
                End If
                objDA = Nothing
                ' Walks the returned parameters and handles only the outputs: ReturnValue is
                ' checked, and any other output is copied into the column of the same name.
                For intColumnCounter = 0 To colParams.Count - 1
                    If colParams(intColumnCounter).Direction = ParameterDirection.Output Then
                        ' Strips the leading "@". For example, "@AircraftID" has 11 characters, so
                        ' Right keeps the last 10, "AircraftID", which is the column name.
                        strColumnName = Right(colParams(intColumnCounter).ParameterName, Len(colParams(intColumnCounter).ParameterName) - 1)
                        strReturnValue = colParams(intColumnCounter).Value
                        If strColumnName = "ReturnValue" Then
                            ' Any nonzero numeric return code counts as failure. Val of "0" or ""
                            ' is 0, so those pass.
                            If Val(strReturnValue) Then
                                If objAircraftID = "" Then
                                    ' The error number is the procedure's return code. It is
                                    ' caught below, tagged with this method's name and rethrown.
                                    Err.Raise(strReturnValue, , "Error, Could not Insert Record!")
                                Else
                                    Err.Raise(strReturnValue, , "Error, Could not Update Record!")
                                End If
                            End If
                        Else
                            ' On insert, this stores the new AircraftID, so a second Save of the
                            ' same row takes the update path.
                            m_objDS.Tables(0).Rows(intRowCounter).Item(strColumnName) = strReturnValue
                        End If
                    End If
                Next
            Next

            Return True

        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Save"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends HobbsTime, Tach1 and Tach2 for every row through spUpdateAircTime. There is no insert
    ''' path, so each row needs an AircraftID. It returns True or rethrows the first failure, and
    ''' earlier rows have already been sent.
    ''' </summary>
    Public Function SaveMaintTimes() As Boolean
        Dim intColumnCounter As Int16, intRowCounter As Int16
        Dim objDA As DataAccessNet
        Dim params As SqlClient.SqlParameter()
        Dim colParams As SqlClient.SqlParameterCollection
        Dim strColumnName As String
        Dim strReturnValue As String


        Try
            For intRowCounter = 0 To m_objDS.Tables(0).Rows.Count - 1
                m_lngCurrentRecord = intRowCounter
                params = BuildMaintTimeParamArray()
                objDA = New DataAccessNet(m_objAppSettings.ELDELIXConnectionString)
                colParams = objDA.ExecuteSP("spUpdateAircTime", params)
                objDA = Nothing
                For intColumnCounter = 0 To colParams.Count - 1
                    If colParams(intColumnCounter).Direction = ParameterDirection.Output Then
                        strColumnName = Right(colParams(intColumnCounter).ParameterName, Len(colParams(intColumnCounter).ParameterName) - 1)
                        strReturnValue = colParams(intColumnCounter).Value
                        If strColumnName = "ReturnValue" Then
                            ' The same nonzero-return rule as Save. A code of 0 or an empty value
                            ' lets the loop continue.
                            If Val(strReturnValue) Then Err.Raise(strReturnValue, , "Error, Could not Update Record!")
                        Else
                            m_objDS.Tables(0).Rows(intRowCounter).Item(strColumnName) = strReturnValue
                        End If
                    End If
                Next
            Next

            Return True

        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.SaveMaintTimes"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the buffer with the full result of spGetPlanes. The previous rows, including
    ''' unsaved ones, are dropped.
    ''' </summary>
    Public Function Get_All(ByVal strConnectionString As String) As DataSet
        Try
            Dim objDA As New DataAccessNet(strConnectionString)

            m_objDS = objDA.GetData("spGetPlanes", True, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_All"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Loads one aircraft by ID and returns that query's own DataSet, not the buffer. The first
    ''' call, when the buffer has no table, copies the whole result into the buffer. Later calls
    ''' append only the first returned row, and nothing is appended if no row comes back.
    ''' </summary>
    Public Function Get_By_ID(ByVal lngAircraftID As Integer, ByVal strConnectionString As String) As DataSet
        Dim params(0) As System.Data.SqlClient.SqlParameter
        Dim objDA As DataAccessNet
        Dim dsTemp As DataSet
        Dim intColumnCounter As Integer
        Dim drNew As DataRow

        Try
            params(0) = modCommon.BuildParameter("@AircraftID", SqlDbType.Int, 4, ParameterDirection.Input, lngAircraftID)

            objDA = New DataAccessNet(strConnectionString)
            dsTemp = objDA.GetData("spGetPlane", params, True)
            objDA = Nothing

            If m_objDS.Tables.Count = 0 Then
                m_objDS = dsTemp.Copy
            Else
                If dsTemp.Tables(0).Rows.Count > 0 Then
                    drNew = m_objDS.Tables(0).NewRow
                    ' Values are copied by column position, not by name, so the existing table and
                    ' the spGetPlane result must have the same column order.
                    For intColumnCounter = 0 To drNew.Table.Columns.Count - 1
                        drNew.Item(intColumnCounter) = dsTemp.Tables(0).Rows(0).Item(intColumnCounter)
                    Next
                    m_objDS.Tables(0).Rows.Add(drNew)
                End If
            End If

            Return dsTemp
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_By_ID"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the buffer with the planes that spGetPlanesByLocationID returns for the given
    ''' location.
    ''' </summary>
    Public Function Get_By_LocationID(ByVal lngLocationID As Long, ByVal strConnectionString As String) As DataSet
        Dim params(0) As System.Data.SqlClient.SqlParameter
        Dim objDA As DataAccessNet

        Try
            ' The Long argument is sent as a 4-byte Int parameter.
            params(0) = modCommon.BuildParameter("@LocationID", SqlDbType.Int, 4, ParameterDirection.Input, lngLocationID)

            objDA = New DataAccessNet(strConnectionString)
            m_objDS = objDA.GetData("spGetPlanesByLocationID", params, True)
            objDA = Nothing

            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_By_LocationID"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the buffer with the result of spGetPlanesByZensaLioAircraftLink. No parameters are
    ''' sent.
    ''' </summary>
    Public Function Get_By_ZensaLioAircraftLink(ByVal strConnectionString As String) As DataSet
        Try
            Dim objDA As New DataAccessNet(strConnectionString)

            m_objDS = objDA.GetData("spGetPlanesByZensaLioAircraftLink", True, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_By_ZensaLioAircraftLink"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs spDeleteZensaLioAircraftLink with no parameters. Returns True when the call does not
    ''' throw.
    ''' </summary>
    Public Function DeleteZensaLioAircraftLink(ByVal strConnectionString As String) As Boolean
        Try
            Dim objDA As New DataAccessNet(strConnectionString)

            objDA.ExecuteSP("spDeleteZensaLioAircraftLink")
            objDA = Nothing

            Return True
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.DeleteZensaLioAircraftLink"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs spDeleteZensaLioPilotAAFLink with no parameters. Returns True when the call does not
    ''' throw. The buffer is not touched.
    ''' </summary>
    Public Function DeleteZensaLioPilotAAFLink(ByVal strConnectionString As String) As Boolean
        Try
            Dim objDA As New DataAccessNet(strConnectionString)

            objDA.ExecuteSP("spDeleteZensaLioPilotAAFLink")
            objDA = Nothing

            Return True
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.DeleteSchedulePilotAAFLink"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the buffer with the pilot checkout rows for a location. After this, the aircraft
    ''' properties only work if that result has matching column names.
    ''' </summary>
    Public Function Get_PilotCheckOuts_All(ByVal lngLocationID As Long, ByVal strConnectionString As String) As DataSet
        Dim objDA As DataAccessNet
        Dim params(0) As System.Data.SqlClient.SqlParameter

        Try
            params(0) = modCommon.BuildParameter("@LocationID", SqlDbType.Int, 4, ParameterDirection.Input, lngLocationID)
            objDA = New DataAccessNet(strConnectionString)

            m_objDS = objDA.GetData("spGetPilotCheckOuts", params, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_PilotCheckOuts_All"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Replaces the buffer with the result of spGetPilotCheckOutByZensaLioPilotAAFLink. No
    ''' parameters are sent.
    ''' </summary>
    Public Function Get_PilotCheckOuts_By_ZensaLioPilotAAFLink(ByVal strConnectionString As String) As DataSet
        Try
            Dim objDA As New DataAccessNet(strConnectionString)

            m_objDS = objDA.GetData("spGetPilotCheckOutByZensaLioPilotAAFLink", True, True)
            objDA = Nothing
            Return m_objDS
        Catch ex As Exception
            ex.Source = ex.Source & " :dboPlane.Get_PilotCheckOuts_By_ZensaLioPilotAAFLink"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Chooses which row of table 0 every column property reads and writes. The value is not
    ''' range-checked here. An out-of-range index fails on the next property access.
    ''' </summary>
    Public Property CurrentRecord() As Integer
        Get
            Return m_lngCurrentRecord
        End Get

        Set(ByVal newRecord As Integer)
            m_lngCurrentRecord = newRecord
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other properties, this one works before any load and returns 0 when no table
    ''' exists.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            If m_objDS.Tables.Count = 0 Then
                Return 0
            Else
                Return m_objDS.Tables(0).Rows.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each property from here on maps to one column of the current row, so it needs a loaded table
    ''' and a valid CurrentRecord. Changes stay in the buffer until Save or SaveMaintTimes sends
    ''' them.
    ''' </summary>
    Public Property AircraftID() As String
        Get
            ' Save treats an empty AircraftID as a new record, so setting "" here turns the next
            ' Save for this row into an insert.
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID")
        End Get

        Set(ByVal newValue As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftID") = newValue
        End Set
    End Property

    Public Property AircraftNumber() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftNumber")
        End Get

        Set(ByVal newValue As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftNumber") = newValue
        End Set
    End Property

    Public Property AircraftTypeID() As Int16
        Get
            ' Val converts the stored value to a number, and the result is narrowed to Int16 on
            ' return. For example, a stored 12 reads back as 12.
            Return Val(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftTypeID"))
        End Get

        Set(ByVal newValue As Int16)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftTypeID") = newValue
        End Set
    End Property

    Public Property RentalAircraft() As Int16
        Get
            Return Val(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalAircraft"))
        End Get

        Set(ByVal newValue As Int16)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalAircraft") = newValue
        End Set
    End Property

    Public Property RentalListPrice() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice") = newValue
        End Set
    End Property

    Public Property RentalPrice1() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice1")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("RentalListPrice1") = newValue
        End Set
    End Property

    Public Property EmptyWeight() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EmptyWeight")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EmptyWeight") = newValue
        End Set
    End Property

    Public Property LongMoment() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LongMoment")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LongMoment") = newValue
        End Set
    End Property

    Public Property UseFulLoad() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("UsefulLoad")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("UsefulLoad") = newValue
        End Set
    End Property

    Public Property AircraftModel() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftModel")
        End Get

        Set(ByVal newValue As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftModel") = newValue
        End Set
    End Property

    Public Property AircraftMake() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftMake")
        End Get

        Set(ByVal newValue As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftMake") = newValue
        End Set
    End Property

    ''' <summary>
    ''' AircraftType is not among the parameters Save builds, so a change here stays in the buffer
    ''' only.
    ''' </summary>
    Public Property AircraftType() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftType")
        End Get

        Set(ByVal newValue As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("AircraftType") = newValue
        End Set
    End Property

    ''' <summary>
    ''' HobbsTime, Tach1 and Tach2 are written only by SaveMaintTimes. Save does not send them.
    ''' </summary>
    Public Property HobbsTime() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("HobbsTime")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("HobbsTime") = newValue
        End Set
    End Property

    Public Property Tach1() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach1")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach1") = newValue
        End Set
    End Property

    Public Property Tach2() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach2")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Tach2") = newValue
        End Set
    End Property

    ''' <summary>
    ''' Neither save method sends this column, so a change here stays in the buffer.
    ''' </summary>
    Public Property Hour100InspectHobbs() As Object
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Hour100InspectHobbs")
        End Get

        Set(ByVal newValue As Object)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("Hour100InspectHobbs") = newValue
        End Set
    End Property

    ''' <summary>
    ''' The getter formats the stored value as MM/dd/yyyy. The setter stores the text only when
    ''' IsDate accepts it, and anything else, such as "" or "n/a", clears the column to DBNull.
    ''' Neither save method sends this column.
    ''' </summary>
    Public Property ELTBatteryDate() As String
        Get
            Return Format(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("EltBatteryDate"), "MM/dd/yyyy")
        End Get

        Set(ByVal newValue As String)
            If IsDate(newValue) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ELTBatteryDate") = newValue
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("ELTBatteryDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ELTBatteryDate: the getter formats as MM/dd/yyyy, and the setter stores
    ''' DBNull for text that IsDate rejects. Neither save method sends this column.
    ''' </summary>
    Public Property TransponderDate() As String
        Get
            Return Format(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("TransponderDate"), "MM/dd/yyyy")
        End Get

        Set(ByVal newValue As String)
            If IsDate(newValue) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("TransponderDate") = newValue
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("TransponderDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern: the getter formats as MM/dd/yyyy, and non-date text clears the column to
    ''' DBNull. Neither save method sends this column.
    ''' </summary>
    Public Property LastAnnualDate() As String
        Get
            Return Format(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LastAnnualDate"), "MM/dd/yyyy")
        End Get

        Set(ByVal newValue As String)
            If IsDate(newValue) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LastAnnualDate") = newValue
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LastAnnualDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern: the getter formats as MM/dd/yyyy, and non-date text clears the column to
    ''' DBNull. Neither save method sends this column.
    ''' </summary>
    Public Property PitotStaticDate() As String
        Get
            Return Format(m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PitotStaticDate"), "MM/dd/yyyy")
        End Get

        Set(ByVal newValue As String)
            If IsDate(newValue) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PitotStaticDate") = newValue
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord)("PitotStaticDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Neither save method sends LocationID, so changes stay in the buffer.
    ''' </summary>
    Public Property LocationID() As Integer
        Get
            If m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LocationID") Is System.DBNull.Value Then
                ' Nothing converts to 0 for an Integer, so a null LocationID reads back as 0 and
                ' cannot be told apart from a stored 0.
                Return Nothing
            Else
                Return m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LocationID")
            End If
        End Get

        Set(ByVal newValue As Integer)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord)("LocationID") = newValue
        End Set
    End Property

End Class
