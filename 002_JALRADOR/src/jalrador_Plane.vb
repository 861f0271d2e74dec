' Wraps a plane table returned by a remote Plane web service and exposes the columns of one row as
' typed properties. Run a load method first (Get_By_ForeignKey, Get_By_ForeignKey_ELDELIX or
' Get_By_EmptyEditSequenceAndUserID), because it fills mobjDS and points mobjTable at the table
' the properties use. Each column property reads or writes the row at index CurrentRecord of that
' table. Getters pass through NullCheckString and NullCheckNumber, so database nulls come back as
' "" or zero, while setters write straight into the row. Changes go back through SaveList, which
' sends the whole held DataSet, or through SaveCheckOutsBatchByForeignKeyELDELIX, which splits a
' DataSet the caller passes into batches.
Imports System.Data
Public Class jalrador_Plane
    ''' <summary>
    ''' Holds the DataSet from the most recent load call. SaveList sends this same object back, so
    ''' rows added or edited through the properties travel with it.
    ''' </summary>
    Private mobjDS As DataSet
    ''' <summary>
    ''' The table that every column property and both NullCheck helpers read. It is Nothing until a
    ''' load method runs, so any column access before then throws.
    ''' </summary>
    Private mobjTable As DataTable
    ''' <summary>
    ''' Zero-based row index that nothing checks against RecordCount. An index outside 0 to
    ''' RecordCount - 1 makes every column property throw.
    ''' </summary>
    Private mlngCurrentRecord As Integer
#Region " Properties "
    Public Property CurrentRecord() As Integer
        Get
            Return mlngCurrentRecord
        End Get
        Set(ByVal Value As Integer)
            ' The value is stored without validation and takes effect on the next property access,
            ' so callers must keep it in range themselves.
            mlngCurrentRecord = Value
        End Set
    End Property
    'added 1/6/06
    Public ReadOnly Property RecordCount() As Integer
        Get
            ' Counts every row in the table, including rows appended by AddNew or imported by
            ' Get_By_ForeignKey_ELDELIX. Valid CurrentRecord values run from 0 to this count minus
            ' one.
            Return mobjTable.Rows.Count
        End Get
    End Property
    Public Property ID() As Long
        Get
            ' ID skips the null helpers and returns the raw column value, so a DBNull ID fails its
            ' conversion to Long instead of reading as 0.
            Return mobjTable.Rows(mlngCurrentRecord)("ID")
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord)("ID") = Value
        End Set
    End Property
    Public ReadOnly Property PlaneID() As String
        Get
            ' PlaneID has no setter, so its value comes only from what the service returned.
            Return NullCheckString("PlaneID")
        End Get
    End Property
    Public Property PartyID() As Long
        Get
            ' The Decimal from NullCheckNumber is converted to Int64, so a null PartyID reads as
            ' 0.
            Return Convert.ToInt64(NullCheckNumber("PartyID"))
        End Get
        Set(ByVal Value As Long)
            mobjTable.Rows(mlngCurrentRecord)("PartyID") = Value
        End Set
    End Property

    Public Property TailNumber() As String
        Get
            Return NullCheckString("TailNumber")
        End Get
        Set(ByVal Value As String)
            ' Unlike the date setters further down, plain string setters store "" as given, so an
            ' empty entry is written as an empty string rather than DBNull.
            mobjTable.Rows(mlngCurrentRecord)("TailNumber") = Value
        End Set
    End Property

    Public Property Make() As String
        Get
            Return NullCheckString("Make")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Make") = Value
        End Set
    End Property

    Public Property Model() As String
        Get
            Return NullCheckString("Model")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Model") = Value
        End Set
    End Property

    Public Property Equipment() As String
        Get
            Return NullCheckString("Equipment")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Equipment") = Value
        End Set
    End Property

    Public Property UsefulLoad() As String
        Get
            Return NullCheckString("UsefulLoad")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("UsefulLoad") = Value
        End Set
    End Property

    Public Property Payload() As String
        Get
            Return NullCheckString("Payload")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Payload") = Value
        End Set
    End Property

    Public Property FuelCapacity() As String
        Get
            Return NullCheckString("FuelCapacity")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("FuelCapacity") = Value
        End Set
    End Property

    Public Property ColorScheme() As String
        Get
            Return NullCheckString("ColorScheme")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("ColorScheme") = Value
        End Set
    End Property

    Public Property TieDown() As String
        Get
            Return NullCheckString("TieDown")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("TieDown") = Value
        End Set
    End Property

    Public Property Owner() As String
        Get
            Return NullCheckString("Owner")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Owner") = Value
        End Set
    End Property

    ''' <summary>
    ''' Rate getters return the Decimal from NullCheckNumber unchanged, so a null column reads as 0
    ''' and cannot be told apart from a stored zero.
    ''' </summary>
    Public Property Rate() As Decimal
        Get
            Return NullCheckNumber("Rate")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Rate") = Value
        End Set
    End Property

    Public Property BlockRate() As Decimal
        Get
            Return NullCheckNumber("BlockRate")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("BlockRate") = Value
        End Set
    End Property

    Public Property LeaseBackRate() As Decimal
        Get
            Return NullCheckNumber("LeaseBackRate")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("LeaseBackRate") = Value
        End Set
    End Property

    Public Property InsuranceRate() As Decimal
        Get
            Return NullCheckNumber("InsuranceRate")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("InsuranceRate") = Value
        End Set
    End Property

    Public Property TieDownRate() As Decimal
        Get
            Return NullCheckNumber("TieDownRate")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("TieDownRate") = Value
        End Set
    End Property

    ''' <summary>
    ''' Hobbs and tach readings are Decimals, so fractional values such as 1234.7 survive a read and
    ''' write unchanged; a null reads as 0.
    ''' </summary>
    Public Property CurrentHobbs() As Decimal
        Get
            Return NullCheckNumber("CurrentHobbs")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("CurrentHobbs") = Value
        End Set
    End Property

    Public Property Hour100InspectHobbs() As Decimal
        Get
            Return NullCheckNumber("Hour100InspectHobbs")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Hour100InspectHobbs") = Value
        End Set
    End Property

    Public Property Hour50InspectHobbs() As Decimal
        Get
            Return NullCheckNumber("Hour50InspectHobbs")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Hour50InspectHobbs") = Value
        End Set
    End Property

    Public Property Tach1() As Decimal
        Get
            Return NullCheckNumber("Tach1")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Tach1") = Value
        End Set
    End Property

    Public Property Tach2() As Decimal
        Get
            Return NullCheckNumber("Tach2")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Tach2") = Value
        End Set
    End Property

    Public Property LastAnnualDate() As String
        Get
            Return NullCheckString("LastAnnualDate")
        End Get
        Set(ByVal Value As String)
            ' An empty string is written as DBNull, which clears the column. Reading it back
            ' through NullCheckString gives "" again, so an empty round trip leaves the column
            ' null. The other date properties below follow the same rule.
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("LastAnnualDate") = System.DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("LastAnnualDate") = Value
            End If
        End Set
    End Property

    Public Property AircraftIdentifier() As String
        Get
            Return NullCheckString("AircraftIdentifier")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("AircraftIdentifier") = Value
        End Set
    End Property

    Public Property TransponderDate() As String
        Get
            Return NullCheckString("TransponderDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("TransponderDate") = System.DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("TransponderDate") = Value
            End If
        End Set
    End Property

    Public Property PitotStaticDate() As String
        Get
            Return NullCheckString("PitotStaticDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("PitotStaticDate") = System.DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("PitotStaticDate") = Value
            End If
        End Set
    End Property

    Public Property ELTDate() As String
        Get
            Return NullCheckString("ELTDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("ELTDate") = System.DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("ELTDate") = Value
            End If
        End Set
    End Property

    Public Property ELTBatteryDate() As String
        Get
            ' The column string here is "EltBatteryDate", not the property's spelling, and getter
            ' and setter use the same string.
            Return NullCheckString("EltBatteryDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("EltBatteryDate") = System.DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("EltBatteryDate") = Value
            End If
        End Set
    End Property

    Public Property BasicEmptyWeight() As String
        Get
            Return NullCheckString("BasicEmptyWeight")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("BasicEmptyWeight") = Value
        End Set
    End Property

    Public Property MaxGrossWeight() As String
        Get
            Return NullCheckString("MaxGrossWeight")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("MaxGrossWeight") = Value
        End Set
    End Property

    Public Property Moment() As String
        Get
            Return NullCheckString("Moment")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Moment") = Value
        End Set
    End Property

    ''' <summary>
    ''' The CD360 through CD330 columns are held and set as strings, so nothing in this class checks
    ''' that their contents are numeric.
    ''' </summary>
    Public Property CD360() As String
        Get
            Return NullCheckString("CD360")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD360") = Value
        End Set
    End Property

    Public Property CD030() As String
        Get
            Return NullCheckString("CD030")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD030") = Value
        End Set
    End Property

    Public Property CD060() As String
        Get
            Return NullCheckString("CD060")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD060") = Value
        End Set
    End Property

    Public Property CD090() As String
        Get
            Return NullCheckString("CD090")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD090") = Value
        End Set
    End Property

    Public Property CD120() As String
        Get
            Return NullCheckString("CD120")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD120") = Value
        End Set
    End Property

    Public Property CD150() As String
        Get
            Return NullCheckString("CD150")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD150") = Value
        End Set
    End Property

    Public Property CD180() As String
        Get
            Return NullCheckString("CD180")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD180") = Value
        End Set
    End Property

    Public Property CD210() As String
        Get
            Return NullCheckString("CD210")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD210") = Value
        End Set
    End Property

    Public Property CD240() As String
        Get
            Return NullCheckString("CD240")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD240") = Value
        End Set
    End Property

    Public Property CD270() As String
        Get
            Return NullCheckString("CD270")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD270") = Value
        End Set
    End Property

    Public Property CD300() As String
        Get
            Return NullCheckString("CD300")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD300") = Value
        End Set
    End Property

    Public Property CD330() As String
        Get
            Return NullCheckString("CD330")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CD330") = Value
        End Set
    End Property

    Public Property PilotIsCheckedOut() As Short
        Get
            ' Reads and writes the column "CheckedOut", not a column named after the property. The
            ' Decimal is narrowed to Int16, so a null reads as 0 and a stored value outside -32768
            ' to 32767 throws OverflowException on read.
            Return Convert.ToInt16(NullCheckNumber("CheckedOut"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("CheckedOut") = Value
        End Set
    End Property

    Public Property IFRCertified() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("IFRCertified"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("IFRCertified") = Value
        End Set
    End Property

    Public Property Overrideable() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Overrideable"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Overrideable") = Value
        End Set
    End Property

    ''' <summary>
    ''' The speed properties from here on use the same Int16 narrowing as the flags above: a null
    ''' reads as 0, and a fractional value is rounded by Convert.ToInt16.
    ''' </summary>
    Public Property Vr() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vr"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vr") = Value
        End Set
    End Property

    Public Property Vx() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vx"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vx") = Value
        End Set
    End Property

    Public Property Vy() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vy"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vy") = Value
        End Set
    End Property

    Public Property Vmc() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vmc"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vmc") = Value
        End Set
    End Property

    Public Property Vxse() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vxse"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vxse") = Value
        End Set
    End Property

    Public Property Vyse() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vyse"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vyse") = Value
        End Set
    End Property

    Public Property Va() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Va"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Va") = Value
        End Set
    End Property

    Public Property Vfe() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vfe"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vfe") = Value
        End Set
    End Property

    Public Property Vle() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vle"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vle") = Value
        End Set
    End Property

    Public Property Vlo() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vlo"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vlo") = Value
        End Set
    End Property

    Public Property Vno() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vno"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vno") = Value
        End Set
    End Property

    Public Property Vne() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vne"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vne") = Value
        End Set
    End Property

    Public Property Vs1() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vs1"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vs1") = Value
        End Set
    End Property

    Public Property Vs0() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("Vs0"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Vs0") = Value
        End Set
    End Property

    Public Property ModelYear() As String
        Get
            Return NullCheckString("ModelYear")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("ModelYear") = Value
        End Set
    End Property

    Public Property SpeedDesignation() As Short
        Get
            Return Convert.ToInt16(NullCheckNumber("SpeedDesignation"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("SpeedDesignation") = Value
        End Set
    End Property

    Public Property ForeignKey() As String
        Get
            Return NullCheckString("ForeignKey")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("ForeignKey") = Value
        End Set
    End Property

    Public Property EditSequence() As String
        Get
            Return NullCheckString("EditSequence")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("EditSequence") = Value
        End Set
    End Property

    Public Property Deleted() As Short
        Get
            ' Deleted is an ordinary column. Setting it does not call DataRow.Delete, so the row
            ' stays in the table, still counts in RecordCount and is still sent by SaveList.
            Return Convert.ToInt16(NullCheckNumber("Deleted"))
        End Get
        Set(ByVal Value As Short)
            mobjTable.Rows(mlngCurrentRecord)("Deleted") = Value
        End Set
    End Property

    Public Property LocationID() As Integer
        Get
            ' LocationID goes through Convert.ToInt32, so a null reads as 0.
            Return Convert.ToInt32(NullCheckNumber("LocationID"))
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord)("LocationID") = Value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Picks the table named "Plane" from the DataSet. If no table has that name, mobjTable keeps
    ''' its earlier value, which is Nothing on a fresh object, and later column access fails.
    ''' </summary>
    Private Sub AssignTables(ByRef objDS As DataSet)
        Dim objTable As DataTable
        For Each objTable In objDS.Tables
            Select Case objTable.TableName
                Case "Plane"
                    mobjTable = objDS.Tables("Plane")
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Appends a blank row with column defaults but leaves CurrentRecord unchanged, so setters keep
    ''' writing to the previously selected row until CurrentRecord is set to the new index,
    ''' RecordCount - 1. It needs a prior load, since mobjTable must already exist.
    ''' </summary>
    Public Function AddNew()
        Dim objRow As DataRow
        ' NewRow builds the row from the table's schema, and Rows.Add attaches it with RowState
        ' Added, so it counts in RecordCount and goes out with the DataSet in SaveList.
        objRow = mobjTable.NewRow()
        mobjTable.Rows.Add(objRow)
    End Function

    ''' <summary>
    ''' Replaces mobjDS with the service result, dropping any rows loaded or added before. It then
    ''' selects the "Plane" table by name through AssignTables and does not reset CurrentRecord.
    ''' </summary>
    Public Sub Get_By_ForeignKey(ByVal strForeignKey As String, ByVal strWebUserID As String)
        Dim wsPlane As New JALRADOR.com.zensalio.www.Plane.Plane
        Try
            mobjDS = wsPlane.Get_By_ForeignKey(strForeignKey, strWebUserID)
            Dim objTable As DataTable
            ' Clears the constraints on every returned table, so later edits, AddNew rows and
            ' imported rows are not rejected over unique or foreign keys.
            For Each objTable In mobjDS.Tables
                objTable.Constraints.Clear()
            Next
            Me.AssignTables(mobjDS)
        Catch e As Exception
            ' Adds this wrapper's name to the exception's Source and rethrows it, so the caller
            ' still receives the service error with a note of where it passed.
            e.Source = e.Source & " : jalradorPlane.Get_By_ForeignKey"
            Throw e
        End Try
    End Sub

    Public Function Get_By_ForeignKey_ELDELIX(ByVal strForeignKey As String, ByVal strWebUserID As String) As DataSet
        ' Date: November 11 2009
        ' Purpose: This method creates a web service object, calls the web service,
        ' and returns the resulting DataSet which is filled with data from the db.
        Dim wsPlane As New JALRADOR.com.zensalio.www.Plane.Plane
        Dim objDS As DataSet
        Try
            ' On the first call the result becomes the held DataSet and its first table becomes
            ' mobjTable. Only Tables(0) has its constraints cleared here, whereas
            ' Get_By_ForeignKey clears every table.
            If mobjDS Is Nothing Then
                mobjDS = wsPlane.Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID)
                mobjDS.Tables(0).Constraints.Clear()
                mobjTable = mobjDS.Tables(0)
                Return mobjDS
            Else
                ' On later calls only the first row of the new result is copied into the held
                ' table, and any further rows are ignored. The fresh DataSet is returned, not the
                ' accumulated one. For example, three calls for keys A, B and C, each returning
                ' one row, leave RecordCount at 3.
                objDS = wsPlane.Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID)
                If objDS.Tables(0).Rows.Count > 0 Then
                    ' ImportRow copies the row's values and RowState. The constraints on this
                    ' table were cleared on the first call, so a repeated key does not throw here.
                    mobjDS.Tables(0).ImportRow(objDS.Tables(0).Rows(0))
                End If
                Return objDS
            End If
        Catch e As Exception
            e.Source = e.Source & " : jalradorPlane.Get_By_ForeignKey"
            Throw e
        End Try
    End Function

    Public Function Get_By_EmptyEditSequenceAndUserID(ByVal strWebUserID As String) As DataSet
        ' Date: November 10 2009
        ' Purpose: This method creates a web service object, calls the web service,
        ' and returns the resulting DataSet which is filled with data from the db.
        Dim wsPlane As New JALRADOR.com.zensalio.www.Plane.Plane
        Try
            ' Replaces the held DataSet on every call and takes Tables(0) directly, without the
            ' "Plane" name lookup, so table position rather than name decides what the properties
            ' read.
            mobjDS = wsPlane.Get_By_EmptyEditSequenceAndUserID(strWebUserID)
            mobjDS.Tables(0).Constraints.Clear()
            mobjTable = mobjDS.Tables(0)
            Return mobjDS
        Catch e As Exception
            e.Source = e.Source & " : jalradorPlane.Get_By_EmptyEditSequenceAndUserID"
            Throw e
        End Try
    End Function

    Public Function SaveList(ByVal strWebUserID As String) As Boolean
        Dim wsPlane As New JALRADOR.com.zensalio.www.Plane.Plane
        Try
            ' Sends the whole held DataSet, including AddNew and imported rows. The method returns
            ' True whenever this call does not throw.
            wsPlane.SaveList(mobjDS, strWebUserID)
            Return True
        Catch e As Exception
            e.Source = e.Source & " : jalradorPlane.SaveList"
            Throw e
        End Try
    End Function

    ''' <summary>
    ''' Works on the DataSet the caller passes, not on mobjDS, and reads only its first table.
    ''' </summary>
    Public Function SaveCheckOutsBatchByForeignKeyELDELIX(ByVal objDS As DataSet, ByVal strWebUserID As String) As Boolean
        Dim wsPlane As New JALRADOR.com.zensalio.www.Plane.Plane
        ' intRow is an Int16, so a table with more than 32767 rows overflows when intRow is
        ' incremented past that value.
        Dim intBatchCount As Integer, intRow As Int16
        Dim objBatchDS As DataSet
        Dim blnResults As Boolean
        Try
            ' intRow is the read position shared by both loops. It is never reset between batches,
            ' so each batch resumes at the row after the previous one.
            intRow = 0
            Dim lngRowCount As Long
            lngRowCount = objDS.Tables(0).Rows.Count
            blnResults = True
            ' Rows are sent in batches of at most 101, because intBatchCount is incremented after
            ' each import and the inner loop stops only once intBatchCount passes 100. For 250 rows
            ' this makes three calls, with 101, 101 and 48 rows. With no rows the loop never runs,
            ' nothing is sent and True is returned.
            Do While (intRow < lngRowCount)
                ' Clone copies the schema but no rows, giving an empty batch whose columns match
                ' the rows ImportRow copies in.
                objBatchDS = objDS.Clone()
                ' The batch size count restarts for each batch, while intRow keeps advancing.
                intBatchCount = 0
                Do
                    ' Ends a partial final batch once the last row has been imported, so
                    ' Rows(intRow) is never read past the end.
                    If intRow >= lngRowCount Then
                        Exit Do
                    End If
                    objBatchDS.Tables(0).ImportRow(objDS.Tables(0).Rows(intRow))
                    intRow = intRow + 1
                    intBatchCount = intBatchCount + 1
                Loop Until intBatchCount > 100
                ' Each batch overwrites blnResults, so the returned value reflects only the last
                ' batch. A False from an earlier batch does not stop the loop.
                blnResults = wsPlane.SaveCheckOutsBatchByForeignKeyELDELIX(objBatchDS, strWebUserID)
            Loop
            Return blnResults
        Catch e As Exception
            e.Source = e.Source & " : jalradorPlane.SaveCheckOutsBatchByForeignKeyELDELIX"
            Throw e
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for DBNull. Any other value is converted implicitly to String, so a numeric
    ''' column comes back as its text. A column name the table lacks makes the DataRow indexer
    ''' throw.
    ''' </summary>
    Private Function NullCheckString(ByVal strFieldname As String) As String
        If mobjTable.Rows(mlngCurrentRecord)(strFieldname) Is System.DBNull.Value Then
            Return ""
        Else
            Return mobjTable.Rows(mlngCurrentRecord)(strFieldname)
        End If
    End Function

    ''' <summary>
    ''' Nothing for a Decimal is 0, so a null reads as 0. Other values are converted implicitly to
    ''' Decimal, so non-numeric text throws. For example, a stored 12.5 comes back as 12.5, and
    ''' Convert.ToInt16 in the Short getters rounds it to the even neighbour 12, while 13.5 becomes
    ''' 14.
    ''' </summary>
    Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
        If mobjTable.Rows(mlngCurrentRecord)(strFieldname) Is System.DBNull.Value Then
            Return Nothing
        Else
            Return mobjTable.Rows(mlngCurrentRecord)(strFieldname)
        End If
    End Function

End Class
