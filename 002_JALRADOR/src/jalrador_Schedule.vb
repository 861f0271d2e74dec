''' <summary>
''' Holds one schedule DataSet fetched from the remote Schedule service and exposes the row at
''' CurrentRecord through typed properties. Callers load with a Get_ method, move CurrentRecord,
''' then read or write columns. Most getters go through NullCheckString or NullCheckNumber, so null
''' columns read as an empty string or zero. Get_ForTotalFBODispatch rebuilds the table from
''' schedule types 1 and 3 and copies instructor details onto them, while Get_ForTotalFBOSchedule
''' filters the fetched rows in place. SaveForTotalFBO sends the held rows back in batches, and
''' SaveSetConfirmedForTotalFBO batches a caller-supplied set instead.
''' </summary>
Public Class jalrador_Schedule


    ''' <summary>
    ''' Zero-based index into mobjTable.Rows that the row properties read and write. Nothing checks
    ''' it against RecordCount, so an out-of-range value fails on the next property access.
    ''' Get_ForTotalFBODispatch also uses it as its loop counter and leaves it moved.
    ''' </summary>
    Private mlngCurrentRecord As Integer
    ''' <summary>
    ''' Whole DataSet from the last Get_ call. SaveForTotalFBO batches its first table, so a Get_
    ''' call must come before a save.
    ''' </summary>
    Private mobjDS As DataSet

    ''' <summary>
    ''' First table of mobjDS, which all row properties use. It is replaced on each Get_ call.
    ''' </summary>
    Private mobjTable As DataTable

    Public Property CurrentRecord() As Integer
        Get
            Return mlngCurrentRecord
        End Get
        Set(ByVal Value As Integer)
            mlngCurrentRecord = Value
        End Set
    End Property


    ''' <summary>
    ''' Counts the rows still in the collection. Rows dropped by RemoveRow or by the
    ''' Get_ForTotalFBOSchedule filter are gone, so valid CurrentRecord values run from 0 to
    ''' RecordCount - 1.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            Return mobjTable.Rows.Count
        End Get
    End Property

    Public Property ID() As Long
        Get
            ' ID reads the column directly rather than through a null helper, so a null ID, as on
            ' a fresh row from AddNew, makes CLng raise a conversion error instead of returning 0.
            Return CLng(mobjTable.Rows(mlngCurrentRecord).Item("ID"))
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("ID") = Value
        End Set

    End Property


    Public Property ScheduleTypeID() As Integer
        Get
            ' NullCheckNumber returns a Decimal, which is narrowed here to Integer. A null column
            ' reads as 0, the same as a stored 0.
            Return NullCheckNumber("ScheduleTypeID")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduleTypeID") = Value
        End Set

    End Property


    Public Property ScheduledID() As Long
        Get
            Return NullCheckNumber("ScheduledID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduledID") = Value
        End Set

    End Property

    Public Property ScheduleFunctionID() As Integer
        Get
            Return NullCheckNumber("ScheduleFunctionID")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduleFunctionID") = Value
        End Set

    End Property

    Public ReadOnly Property ScheduleFunctionDescription() As String
        Get
            Return NullCheckString("ScheduleFunctionDescription")
        End Get

    End Property


    Public Property SchedulerID() As Long
        Get
            Return NullCheckNumber("SchedulerID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("SchedulerID") = Value
        End Set

    End Property

    Public Property StartDateTime() As String
        Get

            Return NullCheckString("StartDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("StartDateTime") = Value
        End Set
    End Property
    Public ReadOnly Property StartDate() As String
        Get

            ' DateValue parses the stored text and keeps only the date part, returned as text. A
            ' null StartDateTime gives an empty string, which DateValue cannot parse, so this
            ' getter raises a conversion error rather than returning empty.
            Return DateValue(NullCheckString("StartDateTime"))
        End Get
    End Property
    Public ReadOnly Property StartTime() As String
        Get

            ' Same parse as StartDate, but keeps only the time of day and drops the date part.
            Return TimeValue(NullCheckString("StartDateTime"))
        End Get
    End Property


    Public Property EndDateTime() As String
        Get
            Return NullCheckString("EndDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("EndDateTime") = Value
        End Set

    End Property

    Public ReadOnly Property EndDate() As String
        Get

            ' Mirrors StartDate for EndDateTime, including the error on a null column.
            Return DateValue(NullCheckString("EndDateTime"))
        End Get

    End Property
    Public ReadOnly Property EndTime() As String
        Get

            Return TimeValue(NullCheckString("EndDateTime"))
        End Get

    End Property

    Public Property Duration() As Integer
        Get
            Return NullCheckNumber("Duration")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("Duration") = Value
        End Set


    End Property

    Public Property ActualDuration() As String
        Get
            ' Read through the numeric helper, so a null column gives "0" rather than an empty
            ' string. The Decimal is turned into text for this String property.
            Return NullCheckNumber("ActualDuration")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("ActualDuration") = Value
        End Set


    End Property
    Public ReadOnly Property LastFlightDate() As String
        Get
            Return NullCheckString("LastFlightDate")
        End Get

    End Property


    Public Property Notes() As String
        Get
            Return NullCheckString("Notes")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("Notes") = Value
        End Set

    End Property

    Public Property PilotNotes() As String
        Get
            Return NullCheckString("PilotNotes")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("PilotNotes") = Value
        End Set

    End Property

    Public Property ScheduledDescriptor() As String
        Get
            Return NullCheckString("ScheduledDescriptor")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduledDescriptor") = Value
        End Set

    End Property

    Public Property ScheduledPartyID() As Long
        Get
            Return NullCheckNumber("ScheduledPartyID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduledPartyID") = Value
        End Set

    End Property

    Public WriteOnly Property ScheduledPartyIDList() As String
        Set(ByVal Value As String)
            ' Has no getter. The value goes straight into the current row, so the column must
            ' exist in the table the service returned, or the assignment fails.
            mobjTable.Rows(mlngCurrentRecord).Item("ScheduledPartyIDList") = Value
        End Set

    End Property

    Public Property SchedulerPartyID() As Long
        Get
            Return NullCheckNumber("SchedulerPartyID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("SchedulerPartyID") = Value
        End Set

    End Property

    Public Property Ordinal() As Integer
        Get
            Return NullCheckNumber("Ordinal")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("Ordinal") = Value
        End Set

    End Property

    Public Property Confirmed() As Short
        Get
            ' A null flag reads as 0, so an unset flag cannot be told apart from a stored 0.
            Return NullCheckNumber("Confirmed")
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord).Item("Confirmed") = Value
        End Set

    End Property

    Public Property Deleted() As Short
        Get
            Return NullCheckNumber("Deleted")
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord).Item("Deleted") = Value
        End Set

    End Property

    Public Property InsertDateTime() As String
        Get
            Return NullCheckString("InsertDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("InsertDateTime") = Value
        End Set

    End Property

    Public Property UpdateDateTime() As String
        Get
            Return NullCheckString("UpdateDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("UpdateDateTime") = Value
        End Set

    End Property

    Public Property InsertPartyID() As Long
        Get
            Return NullCheckNumber("InsertPartyID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("InsertPartyID") = Value
        End Set

    End Property

    Public Property UpdatePartyID() As Long
        Get
            Return NullCheckNumber("UpdatePartyID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord).Item("UpdatePartyID") = Value
        End Set

    End Property
    Public Property EstDuration() As Decimal
        Get
            ' Keeps the Decimal from NullCheckNumber unchanged, so fractions survive here, while
            ' Duration and the other Integer properties round to a whole number.
            Return NullCheckNumber("EstDuration")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord).Item("EstDuration") = Value
        End Set

    End Property

    Public ReadOnly Property Locked() As Short
        Get
            Return NullCheckNumber("Locked")
        End Get

    End Property

    Public ReadOnly Property UpdateUserName() As String

        Get

            ' Picks the first non-empty value of UserName, SystemUserName and Login. For example,
            ' a row with UserName null and SystemUserName set returns SystemUserName without
            ' reading Login. An empty string counts the same as null. All three columns must
            ' exist, since Item throws on an unknown column name.
            Dim strVal As String = NullCheckString("UserName")

            If strVal = "" Then
                strVal = NullCheckString("SystemUserName")
                If strVal = "" Then
                    strVal = NullCheckString("Login")
                End If
            End If

            UpdateUserName = strVal

        End Get

    End Property

    Public ReadOnly Property InstrumentRated() As Short
        Get
            Return NullCheckNumber("InstrumentRated")
        End Get

    End Property

    Public ReadOnly Property IFRCertified() As Short
        Get
            Return NullCheckNumber("IFRCertified")
        End Get

    End Property


    Public Property PilotLocationID() As String
        Get
            Return NullCheckString("PilotLocationID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("PilotLocationID") = Value
        End Set

    End Property


    Public Property PilotID() As String
        Get
            Return NullCheckString("PilotID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("PilotID") = Value
        End Set

    End Property


    Public Property InstructorID() As String
        Get
            ' Goes through the numeric helper although it is a String property, so a null reads as
            ' "0", not "", and a non-numeric value raises a conversion error.
            Return NullCheckNumber("InstructorID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("InstructorID") = Value
        End Set

    End Property

    Public Property MechanicID() As String
        Get
            Return NullCheckString("MechanicID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("MechanicID") = Value
        End Set

    End Property

    Public ReadOnly Property PilotName() As String
        Get
            Return NullCheckString("PilotName")
        End Get

    End Property

    Public ReadOnly Property PilotHomeNumber() As String
        Get
            Return NullCheckString("PilotHomeNumber")
        End Get

    End Property

    Public ReadOnly Property PilotWorkNumber() As String
        Get
            Return NullCheckString("PilotWorkNumber")
        End Get

    End Property

    Public ReadOnly Property PilotCellNumber() As String
        Get
            Return NullCheckString("PilotCellNumber")
        End Get

    End Property

    Public ReadOnly Property InstructorName() As String
        Get
            Return NullCheckString("InstructorName")
        End Get

    End Property

    Public ReadOnly Property PlaneDescriptor() As String
        Get
            Return NullCheckString("PlaneDescriptor")
        End Get

    End Property

    Public Property PlaneID() As String
        Get
            Return NullCheckString("PlaneID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("PlaneID") = Value
        End Set

    End Property

    Public Property PlaneLocationID() As Integer
        Get
            Return NullCheckNumber("PlaneLocationID")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("PlaneLocationID") = Value
        End Set

    End Property

    Public Property InstructorLocationID() As Integer
        Get
            Return NullCheckNumber("InstructorLocationID")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("InstructorLocationID") = Value
        End Set

    End Property

    Public Property MechanicLocationID() As Integer
        Get
            Return NullCheckNumber("MechanicLocationID")
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("MechanicLocationID") = Value
        End Set

    End Property

    Public Property ForeignKey() As String
        Get
            Return NullCheckString("ForeignKey")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("ForeignKey") = Value
        End Set

    End Property

    Public Property EditSequence() As String
        Get
            Return NullCheckString("EditSequence")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("EditSequence") = Value
        End Set

    End Property


    Public Property ForeignKey2() As String
        Get
            Return NullCheckString("ForeignKey2")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("ForeignKey2") = Value
        End Set

    End Property

    Public Property EditSequence2() As String
        Get
            Return NullCheckString("EditSequence2")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("EditSequence2") = Value
        End Set

    End Property

    Public ReadOnly Property HistoryCount() As String
        Get
            Return NullCheckString("HistoryCount")
        End Get
    End Property

    ''' <summary>
    ''' Appends a row whose columns are null unless a column defines a default, so its getters read
    ''' "" or 0. CurrentRecord is not moved, so set it to RecordCount - 1 to fill the new row. The
    ''' row is in the Added state, which SaveForTotalFBO carries to the service.
    ''' </summary>
    Public Function AddNew()
        Dim dr As DataRow
        dr = mobjTable.NewRow

        mobjTable.Rows.Add(dr)

    End Function

    Public Function RemoveRow()
        ' Rows.RemoveAt takes the row out of the table rather than marking it deleted, so no
        ' deletion is sent on save. Later rows shift down one index, and CurrentRecord then
        ' addresses the row that followed.
        mobjTable.Rows.RemoveAt(mlngCurrentRecord)
    End Function

    Public Function RowState() As DataRowState
        ' For example, gives Added after AddNew, and Modified after a setter runs on a loaded row.
        Return mobjTable.Rows(mlngCurrentRecord).RowState
    End Function

    ''' <summary>
    ''' Sends mobjDS back in batches. Each pass clones the schema, imports the next rows into the
    ''' empty copy and posts that copy. ImportRow keeps each row's state and original values, so the
    ''' service still sees which rows were added or changed.
    ''' </summary>
    Public Function SaveForTotalFBO(ByVal strWebUserID As String) As Boolean

        '> save changes
        Dim objJALRADOR_Schedule As New com.zensalio.www.Schedule.Schedule
        Dim objDS As DataSet

        Dim intRow As Short
        Dim intBatchCount As Short
        Dim intRowCount As Integer
        Dim blnRtn As Boolean = True

        Try
            intRow = 0

            ' Counted once up front; the table is not altered while the batches are built.
            intRowCount = mobjDS.Tables(0).Rows.Count

            Do While intRow < intRowCount

                '> Copy structure
                objDS = mobjDS.Clone()

                intBatchCount = 0

                Do
                    If intRow < intRowCount Then
                        objDS.Tables(0).ImportRow(mobjDS.Tables(0).Rows(intRow))

                        intRow = intRow + 1

                        intBatchCount = intBatchCount + 1
                        ' The check runs after the increment, so a batch closes on its 101st row.
                        ' For example, 250 rows go out as batches of 101, 101 and 48.
                        If intBatchCount > 100 Then
                            Exit Do
                        End If
                    Else
                        ' Reached only when the rows run out, which closes the last, partial
                        ' batch.
                        Exit Do
                    End If
                Loop

                '> save changes
                If Not objJALRADOR_Schedule.SaveForTotalFBO(objDS, strWebUserID) Then blnRtn = False

            Loop

            ' False when any batch failed. If a later batch fails, batches already sent stay
            ' sent.
            Return blnRtn


        Catch ex As Exception
            ' Tags the exception with this method's name and rethrows it to the caller.
            ex.Source = ex.Source & " : jalradorSchedule.SaveForTotalFBO"
            Throw ex

        End Try

    End Function


    ''' <summary>
    ''' Uses the same batching as SaveForTotalFBO, but over the set passed in, so it does not touch
    ''' mobjDS or CurrentRecord. Rows go to the service's SaveSetConfirmedForTotalFBO in batches of
    ''' up to 101.
    ''' </summary>
    Public Function SaveSetConfirmedForTotalFBO(ByVal objDS As DataSet, ByVal strWebUserID As String) As Boolean

        Dim intRow As Integer
        Dim intBatchCount As Integer
        Dim lngRowCount As Long
        Dim blnRtn As Boolean = True

        Dim objJALRADOR_Schedule As New com.zensalio.www.Schedule.Schedule

        Try

            '> save changes
            intRow = 0

            lngRowCount = objDS.Tables(0).Rows.Count
            Do While intRow < lngRowCount

                '> Copy structure
                Dim objBatchDS As DataSet = objDS.Clone()

                intBatchCount = 0

                Do
                    If intRow < lngRowCount Then
                        ' Imported rows keep their RowState, so only what the caller changed in
                        ' objDS shows as changed in the batch.
                        objBatchDS.Tables(0).ImportRow(objDS.Tables(0).Rows(intRow))

                        intRow = intRow + 1

                        intBatchCount = intBatchCount + 1
                        If intBatchCount > 100 Then
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop

                '> save changes
                If Not objJALRADOR_Schedule.SaveSetConfirmedForTotalFBO(objBatchDS, strWebUserID) Then blnRtn = False

            Loop

            ' False when any batch failed, though every batch is still sent. An empty set returns
            ' True.
            Return blnRtn

        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorSchedule.SaveSetConfirmedForTotalFBO"
            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Fetches the date range with the flag True and keeps only rows of schedule type 1 or 3 in a
    ''' fresh mobjDS. It then copies instructor details onto those rows from the other rows. Set
    ''' CurrentRecord afterwards, because the matching loop leaves it where it ended.
    ''' </summary>
    Public Sub Get_ForTotalFBODispatch(ByVal strStartDateTime As String, _
                                   ByVal strEndDateTime As String, _
                                   ByVal strWebUserID As String)

        Dim objJALRADOR_Schedule As New com.zensalio.www.Schedule.Schedule

        Dim objDS As DataSet
        Dim lngRowCount As Long
        Dim intRow As Integer

        Try


            '> Get the orig schedule.
            objDS = objJALRADOR_Schedule.Get_ForTotalFBO(strStartDateTime, strEndDateTime, True, strWebUserID)


            '> Copy structure
            mobjDS = objDS.Clone()
            ' mobjTable now points at the empty clone, so the helpers called in the matching loop
            ' read the kept rows.
            mobjTable = mobjDS.Tables(0)
            lngRowCount = objDS.Tables(0).Rows.Count

            '> import pilot and greens
            For intRow = 0 To lngRowCount - 1
                ' A row of type 1 or 3 is copied whole, and the kept rows stay in source order.
                If objDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 1 _
                            Or objDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 3 Then
                    mobjDS.Tables(0).ImportRow(objDS.Tables(0).Rows(intRow))
                End If
            Next intRow

            '> import instructors into pilot records
            For intRow = 0 To lngRowCount - 1
                ' Every other row is a source of instructor data and is tested against each kept
                ' row.
                If Not (objDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 1 _
                    Or objDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 3) Then
                    With Me
                        ' The loop counter is mlngCurrentRecord itself, so NullCheckString inside
                        ' reads the kept row under test. After a pass it holds the kept-row count,
                        ' one past the last row.
                        For mlngCurrentRecord = 0 To mobjDS.Tables(0).Rows.Count - 1
                            ' A kept row matches when three things hold. It has the same
                            ' SchedulerPartyID as the source row. The source row's scheduler and
                            ' scheduled party differ. The kept row's start lies within the source
                            ' row's start to end range, ends included. AndAlso skips the time test
                            ' when the party test fails, while the inner And operators evaluate
                            ' both sides.
                            If ((.NullCheckString("SchedulerPartyID") = objDS.Tables(0).Rows(intRow).Item("SchedulerPartyID")) _
                                And Not (objDS.Tables(0).Rows(intRow).Item("SchedulerPartyID") = objDS.Tables(0).Rows(intRow).Item("ScheduledPartyID"))) _
                                AndAlso ((.NullCheckString("StartDateTime") >= objDS.Tables(0).Rows(intRow).Item("StartDateTime")) _
                                And (.NullCheckString("StartDateTime") <= objDS.Tables(0).Rows(intRow).Item("EndDateTime"))) Then
                                ' Several source rows can match one kept row. The last match in
                                ' source order sets the instructor that stays.
                                mobjTable.Rows(mlngCurrentRecord).Item("InstructorID") = objDS.Tables(0).Rows(intRow).Item("InstructorID")
                                mobjTable.Rows(mlngCurrentRecord).Item("InstructorName") = objDS.Tables(0).Rows(intRow).Item("InstructorName")
                            End If
                        Next mlngCurrentRecord
                    End With
                End If
            Next intRow

        Catch ex As Exception

            ' Appends the three arguments to Source, so the failing range and user show in the
            ' error.
            ex.Source = ex.Source & " : jalradorSchedule.Get_ForTotalFBODispatch " _
                  & "sd=" & strStartDateTime _
                  & "ed=" & strEndDateTime _
                  & "wid=" & strWebUserID
            Throw ex

        End Try

    End Sub


    ''' <summary>
    ''' Fetches with the flag False and keeps the result itself as mobjDS, filtering it in place.
    ''' The returned DataSet is the same object the properties read, so edits made through either
    ''' are shared.
    ''' </summary>
    Public Function Get_ForTotalFBOSchedule(ByVal strStartDateTime As String, _
                                   ByVal strEndDateTime As String, _
                                   ByVal strWebUserID As String) As DataSet

        Dim objJALRADOR_Schedule As New com.zensalio.www.Schedule.Schedule

        Try

            '> Create the DS.
            mobjDS = objJALRADOR_Schedule.Get_ForTotalFBO(strStartDateTime, strEndDateTime, False, strWebUserID)
            mobjTable = mobjDS.Tables(0)

            '> Remove any duplicated sched rec
            Dim intRow As Short
            intRow = 0
            ' Count is re-read on each pass because rows are removed inside the loop.
            Do While intRow < mobjDS.Tables(0).Rows.Count
                ' Drops rows of type 6 or 7, and rows whose scheduled party is also the scheduler.
                ' For example, with rows A (type 6), B and C, A goes and B moves to index 0. B is
                ' then checked without advancing the index.
                If mobjDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 6 _
                            Or mobjDS.Tables(0).Rows(intRow).Item("ScheduleTypeID") = 7 _
                            Or mobjDS.Tables(0).Rows(intRow).Item("ScheduledPartyID") _
                            = mobjDS.Tables(0).Rows(intRow).Item("SchedulerPartyID") Then
                    ' RemoveAt takes the row out entirely, so dropped rows are not sent as
                    ' deletions if this set is later saved.
                    mobjDS.Tables(0).Rows.RemoveAt(intRow)
                Else
                    intRow = intRow + 1
                End If
            Loop


            Get_ForTotalFBOSchedule = mobjDS

        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorSchedule.Get_ForTotalFBOSchedule"
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Loads the schedule for lngID into mobjDS and mobjTable and returns that set. CurrentRecord
    ''' keeps its old value, so set it before reading properties.
    ''' </summary>
    Public Function Get_By_ID(ByVal lngID As Long, ByVal strWebUserID As String) As DataSet

        Dim objJALRADOR_Schedule As New com.zensalio.www.Schedule.Schedule

        Try

            '> Create the DS.
            mobjDS = objJALRADOR_Schedule.Get_By_ID(lngID, strWebUserID)
            mobjTable = mobjDS.Tables(0)

            Get_By_ID = mobjDS


        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorSchedule.Get_ForTotalFBOSchedule"
            Throw ex

        End Try

    End Function

    '> Private Methoids and Functions ------------------------------------------------------------------
    '========================================================================
    Private Function NullCheckString(ByVal strFieldname As String) As String
        '========================================================================
        '> Checks whether the value in the dataset is NULL.  If so, returns
        '> an empty string.

        If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckString = ""
        Else
            ' CStr turns non-string columns into text; for example, a numeric 42 becomes "42".
            NullCheckString = CStr(mobjTable.Rows(mlngCurrentRecord).Item(strFieldname))
        End If

    End Function


    '========================================================================
    Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
        '========================================================================
        '> Checks whether the value in the dataset is NULL.  If so, returns
        '> zero.

        If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckNumber = 0
        Else
            ' CDec fails on text that is not a number. Each caller narrows the Decimal result to
            ' its property's type, which rounds fractions for the Integer, Long and Short
            ' properties.
            NullCheckNumber = CDec(mobjTable.Rows(mlngCurrentRecord).Item(strFieldname))
        End If

    End Function


End Class
