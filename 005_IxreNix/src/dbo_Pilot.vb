' Wraps pilot records kept in one in-memory DataSet. It loads them through stored procedures,
' copies each pilot's phone numbers into phone columns of that pilot's row, and writes rows back
' with an insert or update procedure. The loaders fill m_objDS: Get_All, Get_By_Range and
' Get_By_ZensaLioLink replace it, and Get_By_ID adds to it. Then CreateDataSet matches phone rows
' to pilot rows by CustomerID and picks a column by PhoneTypeID. The column properties and
' BuildParamArray work on Tables(0).Rows(m_lngCurrentRecord), so a caller loads data or calls
' AddNew first, sets CurrentRecord, and then reads or edits fields.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DataBrokerNet
Imports IxreNix.modCommon

Public Class dbo_Pilot

    ''' <summary>
    ''' Holds the working pilot rows. Tables(0) is the only table the class reads, and it does not
    ''' exist until a loader or AddNew creates it. RecordCount and AddNew check for that through
    ''' Tables.Count.
    ''' </summary>
    Private m_objDS As New DataSet
    ''' <summary>
    ''' Supplies the connection string that AddNew and Save use, while the loaders take theirs as an
    ''' argument. Rows loaded through one string are saved to whichever database
    ''' ELDELIXConnectionString names.
    ''' </summary>
    Private m_objAppSettings As New dbo_AppSettings
    ''' <summary>
    ''' Row index shared by the column properties, BuildParamArray and Save. Save overwrites it as
    ''' it walks the rows and leaves it on the last row it processed.
    ''' </summary>
    Private m_lngCurrentRecord As Integer
    Private m_lngTotalRecordCount As Integer

    ''' <summary>
    ''' Only the first member has a value, so the members run 1, 2 and 3.
    ''' </summary>
    Public Enum enumPilotRating
        eStudent = 1
        ePrivate
        eCommercial
    End Enum

    ''' <summary>
    ''' ByRef lets a caller pass Nothing and get back the row that was added, so it can fill that
    ''' row directly. A row passed in must come from Tables(0).NewRow, because Rows.Add rejects a
    ''' row that belongs to another table. CurrentRecord does not move to the new row, which sits at
    ''' RecordCount - 1.
    ''' </summary>
    Public Sub AddNew(Optional ByRef objRow As DataRow = Nothing)

        'Make sure this column has been created in memory
        If m_objDS.Tables.Count = 0 Then
            ' Loads pilot ID -1 only to get the table structure. As Get_By_ID describes, when no
            ' row comes back and nothing is loaded yet, the empty result becomes Tables(0), which
            ' gives NewRow its columns.
            Get_By_ID(-1, m_objAppSettings.ELDELIXConnectionString)
        End If
        If objRow Is Nothing Then
            objRow = m_objDS.Tables(0).NewRow
        End If

        m_objDS.Tables(0).Rows.Add(objRow)

    End Sub

    ''' <summary>
    ''' Builds the 35 parameters (indexes 0 to 34) that Save passes to both the insert and the
    ''' update procedure, all read from the row at m_lngCurrentRecord. Save sets that index before
    ''' each call. An unset index reads whatever row CurrentRecord points to.
    ''' </summary>
    Private Function BuildParamArray() As SqlParameter()
        Dim objParam(34) As SqlParameter
        Dim strPilotLnkID As String


        ' Output only. Save reads it after the call and treats any nonzero value as a failure.
        objParam(0) = BuildParameter("@ReturnValue", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        ' Option Strict Off converts the PilotID value to a String here. The next line then
        ' compares that String numerically with 0, so a PilotID of 0 selects the output form of
        ' @PilotLnkID. Save uses the same test to choose the insert procedure.
        strPilotLnkID = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID")
        If strPilotLnkID = 0 Then
            ' On insert, @PilotLnkID sends no value in. Save reads it back afterwards and stores
            ' it in the row's PilotLnkID column.
            objParam(1) = BuildParameter("@PilotLnkID", SqlDbType.Int, 4, ParameterDirection.Output, Nothing, False)
        Else
            ' On update, the existing PilotID goes in as @PilotLnkID. The same value is sent again
            ' as @PilotID at index 11.
            objParam(1) = BuildParameter("@PilotLnkID", SqlDbType.Int, 4, ParameterDirection.Input, strPilotLnkID, False)
        End If

        objParam(2) = BuildParameter("@CustomerID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CustomerID"), False)
        objParam(3) = BuildParameter("@EmailAddress", SqlDbType.VarChar, 60, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmailAddress"), False)
        objParam(4) = BuildParameter("@MailAddress1", SqlDbType.VarChar, 40, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailAddress1"), False)

        objParam(5) = BuildParameter("@MailAddress2", SqlDbType.VarChar, 40, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailAddress2"), False)
        objParam(6) = BuildParameter("@MailCity", SqlDbType.VarChar, 30, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailCity"), False)
        objParam(7) = BuildParameter("@MailState", SqlDbType.VarChar, 3, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailState"), False)
        objParam(8) = BuildParameter("@MailZip", SqlDbType.VarChar, 10, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailZip"), False)
        objParam(9) = BuildParameter("@EmergencyContactName", SqlDbType.VarChar, 40, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmergencyContactName"), False)
        ' This parameter and @EmergencyContactNumber at index 33 both take the
        ' EmergencyContactPhoneNumber column. CreateDataSet fills that column from phone type 2.
        objParam(10) = BuildParameter("@EmergencyContactPhone", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmergencyContactPhoneNumber"), False)
        objParam(11) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID"), False)
        objParam(12) = BuildParameter("@FirstName", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("FirstName"), False)

        objParam(13) = BuildParameter("@LastName", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("LastName"), False)
        objParam(14) = BuildParameter("@DateOfBirth", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DateOfBirth"), False)
        objParam(15) = BuildParameter("@CertificateNumber", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CertificateNumber"), False)
        objParam(16) = BuildParameter("@MedicalCertificateClass", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MedicalCertificateClass"), False)
        objParam(17) = BuildParameter("@MedicalCertificateDate", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MedicalCertificateDate"), False)
        objParam(18) = BuildParameter("@FlightReviewDate", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("FlightReviewDate"), False)
        objParam(19) = BuildParameter("@RatingSolo", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingSolo"), False)
        objParam(20) = BuildParameter("@RatingPrivate", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingPrivate"), False)
        objParam(21) = BuildParameter("@RatingCommercial", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCommercial"), False)
        objParam(22) = BuildParameter("@RatingATP", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingATP"), False)
        objParam(23) = BuildParameter("@RatingInstrument", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingInstrument"), False)
        objParam(24) = BuildParameter("@RatingMultiEngine", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingMultiEngine"), False)
        objParam(25) = BuildParameter("@RatingCFI", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFI"), False)
        objParam(26) = BuildParameter("@RatingCFII", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFII"), False)
        objParam(27) = BuildParameter("@RatingCFIME", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFIME"), False)
        objParam(28) = BuildParameter("@RatingHelicopter", SqlDbType.SmallInt, 2, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingHelicopter"), False)
        objParam(29) = BuildParameter("@PilotCertDate", SqlDbType.DateTime, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotCertDate"), False)


        ' The four phone parameters send the columns CreateDataSet filled from phone rows. Edits
        ' made through HomeNumber, WorkNumber, CellPagerNumber and EmergencyContactPhoneNumber
        ' reach the procedure this way.
        objParam(30) = BuildParameter("@HomeNumber", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("HomeNumber"), False)
        objParam(31) = BuildParameter("@WorkNumber", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("WorkNumber"), False)

        objParam(32) = BuildParameter("@CellPagerNumber", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CellPagerNumber"), False)
        objParam(33) = BuildParameter("@EmergencyContactNumber", SqlDbType.VarChar, 20, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmergencyContactPhoneNumber"), False)
        objParam(34) = BuildParameter("@EmployeeID", SqlDbType.Int, 4, ParameterDirection.Input, m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmployeeID"), False)

        Return objParam
    End Function

    ''' <summary>
    ''' Sends every row of Tables(0) to the database, one procedure call per row, with a new
    ''' DataAccessNet for each. No transaction spans the loop here. If a later row fails, the rows
    ''' already sent stay written and the method throws rather than returning False.
    ''' </summary>
    Public Function Save() As Boolean
        Dim intParam As Short
        Dim intRecord As Short
        Dim objDA As DataAccessNet
        Dim objRetColl As SqlParameterCollection
        Dim objParam() As SqlParameter
        Dim strKey As String
        Dim strValue As String
        Dim strTempID As String

        Try
            ' Rows go in Tables(0) order, including rows added by AddNew and Get_By_ID. RowState
            ' is not checked, so unchanged rows are sent as well.
            For intRecord = 0 To m_objDS.Tables(0).Rows.Count - 1
                ' BuildParamArray reads m_lngCurrentRecord, so it has to point at this row before
                ' the parameters are built.
                m_lngCurrentRecord = intRecord

                'Build our calling parameters
                objParam = BuildParamArray()
                strTempID = m_objDS.Tables(0).Rows(intRecord).Item("PilotID")

                objDA = New DataAccessNet(m_objAppSettings.ELDELIXConnectionString)
                ' A PilotID of 0 marks a row with no database record yet and goes to the insert
                ' procedure. Any other value goes to the update procedure.
                If strTempID = 0 Then
                    objRetColl = objDA.ExecuteSP("spInsertCustEmpPilot", objParam)
                Else
                    objRetColl = objDA.ExecuteSP("spUpdateCustEmpPilot", objParam)
                End If
                objDA = Nothing

                'Only Checking the return parameters, 
                For intParam = 0 To objRetColl.Count - 1
                    If objRetColl.Item(intParam).Direction = ParameterDirection.Output Then
                        ' Strips the leading @ so the name can match a column name. For
                        ' "@ReturnValue", 12 characters, Right keeps the last 11, giving
                        ' "ReturnValue".
                        strKey = Right(objRetColl.Item(intParam).ParameterName, Len(objRetColl.Item(intParam).ParameterName) - 1)
                        strValue = objRetColl.Item(intParam).Value
                        If strKey = "ReturnValue" Then
                            ' Val turns the text into a number, and Option Strict Off lets that
                            ' number act as a Boolean. "0" passes, while a code such as "-1"
                            ' raises an error whose number is that code. The Catch below then tags
                            ' it and rethrows it.
                            If Val(strValue) Then
                                If strTempID = "" Then
                                    'Insert Failed
                                    Err.Raise(strValue, , "Error, Could not Insert Record!")

                                Else
                                    'Update Failed
                                    Err.Raise(strValue, , "Error, Could not Update Record!")
                                End If
                            End If
                        Else
                            ' Any other output, such as @PilotLnkID after an insert, is written
                            ' into the column of the same name. That column therefore has to exist
                            ' in Tables(0).
                            m_objDS.Tables(0).Rows(intRecord)(strKey) = strValue
                        End If
                    End If
                Next

            Next

            Return True

        Catch exc As Exception
            ' Appends this method's name to Source and rethrows. Every method in the class follows
            ' this pattern, so Source traces the chain of calls.
            exc.Source = exc.Source & " :dboPilot.Save"
            Throw exc

        End Try
    End Function

    ''' <summary>
    ''' Replaces m_objDS with every pilot spGetPilots returns, then runs one phone query per pilot
    ''' and copies the numbers into that pilot's row. The function declares no return type, so it
    ''' returns Object, which holds the same DataSet as m_objDS.
    ''' </summary>
    Public Function Get_All(ByVal strConnectionString As String)

        Dim lngRecordIndex As Long
        Dim objDA As DataAccessNet
        Dim objParam(0) As SqlParameter
        Dim objPilotDS As New DataSet
        Dim objPhoneDS As New DataSet
        Dim lngTotalRecords As Long

        Try
            '+ Get Our Data
            objDA = New DataAccessNet(strConnectionString)
            objPilotDS = objDA.GetData("spGetPilots", True, True)
            m_objDS = objPilotDS

            lngTotalRecords = objPilotDS.Tables(0).Rows.Count

            For lngRecordIndex = 0 To lngTotalRecords - 1
                ' Element 0 is overwritten on each pass, so each phone query receives only the
                ' current pilot's ID.
                objParam(0) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, objPilotDS.Tables(0).Rows(lngRecordIndex)("PilotID"), False)
                objPhoneDS = objDA.GetData("spGetPilotPhoneNumbersByPilotID", objParam, True)
                ' The three-argument CreateDataSet fills only row lngRecordIndex and returns
                ' objPilotDS itself. After the loop, m_objDS is the pilot DataSet with every row
                ' filled. With no pilots, the loop never runs and m_objDS is the empty result.
                m_objDS = CreateDataSet(objPilotDS, objPhoneDS, lngRecordIndex)

            Next

            Get_All = m_objDS
        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.Get_All"
            Throw exc
        End Try

    End Function

    ''' <summary>
    ''' Loads one pilot and appends it to m_objDS, or makes it the first table. When no pilot is
    ''' found, the rows loaded earlier stay, and with nothing loaded yet the empty result becomes
    ''' the first table.
    ''' </summary>
    Public Function Get_By_ID(ByVal lngPilotLnkID As Integer, ByVal strConnectionString As String) As DataSet

        Dim parObjects(0) As SqlParameter
        Dim i As Integer
        Dim objDA As DataAccessNet
        Dim objPilotDS As DataSet
        Dim objPhoneDS As DataSet
        Dim objNewRow As DataRow

        Try
            parObjects(0) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, lngPilotLnkID, False)
            objDA = New DataAccessNet(strConnectionString)
            objPilotDS = objDA.GetData("spGetPilot", parObjects, True)

            parObjects(0) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, lngPilotLnkID, False)
            objPhoneDS = objDA.GetData("spGetPilotPhoneNumbersByPilotID", parObjects, True)

            objDA = Nothing

            If objPilotDS.Tables(0).Rows.Count > 0 Then
                ' This merge matches phone rows to pilot rows by CustomerID, not by PilotID.
                objPilotDS = CreateDataSet(objPilotDS, objPhoneDS)

                If m_objDS.Tables.Count = 0 Then
                    ' Copy gives m_objDS its own tables and rows, separate from the query result.
                    m_objDS = objPilotDS.Copy
                Else
                    ' Only the first row of the result is appended, and its values are copied by
                    ' column position. The result's columns must therefore line up in order with
                    ' Tables(0) for the values to land in the right columns.
                    objNewRow = m_objDS.Tables(0).NewRow()

                    For i = 0 To objNewRow.Table.Columns.Count - 1
                        objNewRow(i) = objPilotDS.Tables(0).Rows(0)(i)
                    Next

                    m_objDS.Tables(0).Rows.Add(objNewRow)
                End If
            ElseIf m_objDS.Tables.Count = 0 Then
                m_objDS = objPilotDS.Copy
            End If

            ' Returns the whole accumulated DataSet, not just the requested pilot.
            Get_By_ID = m_objDS


        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.Get_By_ID"
            Throw exc
        End Try

    End Function

    Public Function Get_By_Range(ByVal intBeginRecordID As Integer, ByVal intLocationID As Integer, ByVal strConnectionString As String) As DataSet
        Dim lngRecordIndex As Long
        Dim objDA As DataAccessNet
        Dim parObjects() As SqlParameter
        Dim objPilotDS As DataSet
        Dim objPhoneDS As DataSet
        Dim lngTotalRecords As Long

        objPilotDS = New DataSet
        objPhoneDS = New DataSet

        Try
            'Get Our Pilots
            ReDim parObjects(1)
            parObjects(0) = BuildParameter("@BeginRecord", SqlDbType.Int, 4, ParameterDirection.Input, intBeginRecordID, False)
            parObjects(1) = BuildParameter("@LocationID", SqlDbType.Int, 4, ParameterDirection.Input, intLocationID, False)
            objDA = New DataAccessNet(strConnectionString)
            objPilotDS = objDA.GetData("spGetPilots2", parObjects, True)

            lngTotalRecords = objPilotDS.Tables(0).Rows.Count

            If lngTotalRecords > 0 Then
                For lngRecordIndex = 0 To lngTotalRecords - 1
                    ' ReDim without Preserve makes a fresh one-element array on each pass. It
                    ' replaces the two-element array used for the pilot query.
                    ReDim parObjects(0)
                    parObjects(0) = BuildParameter("@PilotID", SqlDbType.Int, 4, ParameterDirection.Input, objPilotDS.Tables(0).Rows(lngRecordIndex)("PilotID"), False)
                    objPhoneDS = objDA.GetData("spGetPilotPhoneNumbersByPilotID", parObjects, True)
                    ' CreateDataSet returns objPilotDS itself, so each pass assigns the same
                    ' DataSet again, with one more row holding its phone numbers.
                    m_objDS = CreateDataSet(objPilotDS, objPhoneDS, lngRecordIndex)
                Next
            Else
                ' With no rows, m_objDS becomes the empty result, so RecordCount reads 0, as in
                ' Get_All.
                m_objDS = objPilotDS
            End If

            Get_By_Range = m_objDS

        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.Get_By_Range"
            Throw exc
        End Try

    End Function

    ''' <summary>
    ''' Replaces m_objDS with the pilots from spGetPilotsByZensaLioLink, using two queries rather
    ''' than one per pilot. All the phone rows are then matched to pilots by CustomerID with the
    ''' two-argument CreateDataSet.
    ''' </summary>
    Public Function Get_By_ZensaLioLink(ByVal strConnectionString As String) As DataSet

        Dim objDA As DataAccessNet
        Dim objPhoneDS As DataSet

        Try
            'Get Our Pilots
            objDA = New DataAccessNet(strConnectionString)
            m_objDS = objDA.GetData("spGetPilotsByZensaLioLink", True, True)

            objPhoneDS = objDA.GetData("spGetPilotPhoneNumbersByZensaLioLink", True, True)
            objDA = Nothing

            m_objDS = CreateDataSet(m_objDS, objPhoneDS)

            Get_By_ZensaLioLink = m_objDS

        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.Get_By_ZensaLioLink"
            Throw exc
        End Try

    End Function

    ''' <summary>
    ''' Runs spDeleteZensaLioLink with no parameters and does not touch m_objDS. It returns True
    ''' when the call completes and throws otherwise, so it never returns False.
    ''' </summary>
    Public Function DeleteZensaLioLink(ByVal strConnectionString As String) As Boolean
        Dim objDA As DataAccessNet

        Try
            objDA = New DataAccessNet(strConnectionString)
            objDA.ExecuteSP("spDeleteZensaLioLink")
            objDA = Nothing

            Return True
        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.DeleteZensaLioLink"
            Throw exc
        End Try
    End Function

    ''' <summary>
    ''' Copies phone numbers into pilot rows when a result holds many pilots. For each phone row it
    ''' searches the pilot rows from the top for the first one with the same CustomerID, skipping
    ''' pilots whose CustomerID is null. The search restarts for every phone row, so the work grows
    ''' with phones times pilots. objPilotDS is changed in place and returned.
    ''' </summary>
    Private Function CreateDataSet(ByVal objPilotDS As DataSet, ByVal objPhoneDS As DataSet) As DataSet
        Dim intInnerLoop As Short
        Dim intOuterLoop As Short
        Dim intPhoneRecCount As Integer
        Dim intPilotRecCount As Integer

        Try
            intInnerLoop = 1
            intOuterLoop = 1
            intPilotRecCount = objPilotDS.Tables(0).Rows.Count
            intPhoneRecCount = objPhoneDS.Tables(0).Rows.Count

            For intOuterLoop = 0 To intPhoneRecCount - 1
                ' A phone row with a null CustomerID cannot match any pilot, so it is skipped.
                If Not IsDBNull(objPhoneDS.Tables(0).Rows(intOuterLoop)("CustomerID")) Then

                    intInnerLoop = 0

                    'Find where the objPilotDS.tables(0).rows(INNERLOOP).customerid is not null
                    While IsDBNull(objPilotDS.Tables(0).Rows(intInnerLoop)("CustomerID"))
                        intInnerLoop = intInnerLoop + 1

                        If intInnerLoop = intPilotRecCount Then Exit While

                    End While

                    'Add the Phone numbers
                    If intInnerLoop < intPilotRecCount Then
                        ' Steps to the next pilot row, then past any null CustomerID rows, and
                        ' stops on an equal CustomerID or at the end. Example: pilot CustomerIDs
                        ' are null, 5 and 8, and the phone row is for 8. The first loop stops at
                        ' index 1; 5 differs, so it moves to 2, which is not null, and 8 equals 8,
                        ' so row 2 gets the number.
                        While Not (objPhoneDS.Tables(0).Rows(intOuterLoop)("CustomerID") = objPilotDS.Tables(0).Rows(intInnerLoop)("CustomerID"))
                            intInnerLoop = intInnerLoop + 1
                            If intInnerLoop = intPilotRecCount Then
                                Exit While
                            Else
                                While IsDBNull(objPilotDS.Tables(0).Rows(intInnerLoop)("CustomerID"))
                                    intInnerLoop = intInnerLoop + 1
                                    If intInnerLoop = intPilotRecCount Then
                                        Exit While
                                    End If
                                End While
                            End If
                            If intInnerLoop = intPilotRecCount Then Exit While
                        End While

                        ' Skipped when the search ran off the end, so a phone row whose CustomerID
                        ' matches no pilot changes nothing.
                        If intInnerLoop < intPilotRecCount Then
                            ' Types 2, 4, 7 and 10 fill the emergency, home, work and cell/pager
                            ' columns, and other types are ignored. A later phone row of the same
                            ' type and CustomerID overwrites an earlier one, and only the first
                            ' matching pilot row receives the number.
                            Select Case objPhoneDS.Tables(0).Rows(intOuterLoop)("PhoneTypeID")

                                Case 2
                                    objPilotDS.Tables(0).Rows(intInnerLoop)("EmergencyContactPhoneNumber") = objPhoneDS.Tables(0).Rows(intOuterLoop)("PhoneNumber")

                                Case 4
                                    objPilotDS.Tables(0).Rows(intInnerLoop)("HomeNumber") = objPhoneDS.Tables(0).Rows(intOuterLoop)("PhoneNumber")

                                Case 7
                                    objPilotDS.Tables(0).Rows(intInnerLoop)("WorkNumber") = objPhoneDS.Tables(0).Rows(intOuterLoop)("PhoneNumber")


                                Case 10
                                    objPilotDS.Tables(0).Rows(intInnerLoop)("CellPagerNumber") = objPhoneDS.Tables(0).Rows(intOuterLoop)("PhoneNumber")


                            End Select

                        End If

                    End If
                End If
            Next
            CreateDataSet = objPilotDS

        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.CreateDataSet"
            Throw exc
        End Try

    End Function


    ''' <summary>
    ''' Fills only the pilot row at intPilotCurrentIndex, from phone rows whose CustomerID equals
    ''' that row's. The callers pass phones queried by that pilot's PilotID, so any phone row with
    ''' another CustomerID is dropped. It returns the same objPilotDS, changed in place, which is
    ''' why Get_All and Get_By_Range can assign the result to m_objDS on every pass.
    ''' </summary>
    Private Function CreateDataSet(ByVal objPilotDS As DataSet, ByVal objPhoneDS As DataSet, ByVal intPilotCurrentIndex As Integer) As DataSet
        Dim intInnerLoop As Short
        Dim intPhoneRecCount As Integer
        Dim intPilotRecCount As Integer

        Try

            intInnerLoop = 1
            intPilotRecCount = objPilotDS.Tables(0).Rows.Count
            intPhoneRecCount = objPhoneDS.Tables(0).Rows.Count

            For intInnerLoop = 0 To intPhoneRecCount - 1

                'If my phone customerid != null and = the Current Company Index customerid add it to the Current Company
                If Not IsDBNull(objPhoneDS.Tables(0).Rows(intInnerLoop)("CustomerID")) Then
                    ' A pilot whose CustomerID is null gets no phone numbers at all.
                    If Not IsDBNull(objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("CustomerID")) Then
                        ' Uses the same type-to-column mapping as the two-argument overload. When
                        ' two phone rows share a type, the later row wins.
                        If objPhoneDS.Tables(0).Rows(intInnerLoop)("CustomerID") = objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("CustomerID") Then
                            'Found the Customer now add the phone number
                            Select Case objPhoneDS.Tables(0).Rows(intInnerLoop)("PhoneTypeID")

                                Case 2
                                    objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("EmergencyContactPhoneNumber") = objPhoneDS.Tables(0).Rows(intInnerLoop)("PhoneNumber")

                                Case 4
                                    objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("HomeNumber") = objPhoneDS.Tables(0).Rows(intInnerLoop)("PhoneNumber")

                                Case 7
                                    objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("WorkNumber") = objPhoneDS.Tables(0).Rows(intInnerLoop)("PhoneNumber")


                                Case 10
                                    objPilotDS.Tables(0).Rows(intPilotCurrentIndex)("CellPagerNumber") = objPhoneDS.Tables(0).Rows(intInnerLoop)("PhoneNumber")

                            End Select
                        End If
                    End If
                End If
            Next
            CreateDataSet = objPilotDS
        Catch exc As Exception
            exc.Source = exc.Source & " :dboPilot.CreateDataSet2"
            Throw exc
        End Try
    End Function

    ''' <summary>
    ''' Not range-checked. The column properties and BuildParamArray index Tables(0).Rows with this
    ''' value, so it must lie between 0 and RecordCount - 1, or those accesses throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Property CurrentRecord() As Integer
        Get
            CurrentRecord = m_lngCurrentRecord
        End Get
        Set(ByVal Value As Integer)
            m_lngCurrentRecord = Value
        End Set
    End Property

    Public ReadOnly Property RecordCount() As Integer
        Get
            ' Reads 0 before any load or AddNew, when Tables(0) does not exist yet. Any column
            ' property called at that point fails instead.
            If m_objDS.Tables.Count = 0 Then
                RecordCount = 0
            Else
                RecordCount = m_objDS.Tables(0).Rows.Count
            End If
        End Get
    End Property


#Region "Properties"

    ''' <summary>
    ''' ToString turns DBNull into an empty string here, while most other getters go through
    ''' NullCheckString.
    ''' </summary>
    Public Property PilotLnkID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotLnkID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotLnkID") = Value
        End Set
    End Property

    Public Property PilotID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotID") = Value
        End Set
    End Property

    Public Property CustomerID() As String
        Get
            Return m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CustomerID").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CustomerID") = Value
        End Set
    End Property


    ''' <summary>
    ''' CPFirstName, CPInitial, CPLastNameName, CompanyOrIndividual, CompanyName, MiddleInitial and
    ''' HomeLocationID have no parameter in BuildParamArray, so Save does not send edits made to
    ''' them.
    ''' </summary>
    Public Property CPFirstName() As String
        Get
            CPFirstName = NullCheckString("CPFirstName")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CPFirstName") = Value
        End Set
    End Property

    Public Property CPInitial() As String
        Get
            CPInitial = NullCheckString("CPInitial")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CPInitial") = Value
        End Set
    End Property

    Public Property CPLastNameName() As String
        Get
            CPLastNameName = NullCheckString("CPLastNameName").ToString
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CPLastNameName") = Value
        End Set
    End Property

    Public Property CompanyOrIndividual() As String
        Get
            CompanyOrIndividual = NullCheckString("CompanyOrIndividual")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CompanyOrIndividual") = Value
        End Set
    End Property

    Public Property CompanyName() As String
        Get
            CompanyName = NullCheckString("CompanyName")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CompanyName") = Value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            FirstName = NullCheckString("FirstName")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("FirstName") = Value
        End Set
    End Property

    Public Property LastName() As String
        Get
            LastName = NullCheckString("LastName")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("LastName") = Value
        End Set
    End Property

    Public Property MiddleInitial() As String
        Get
            MiddleInitial = ""
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MiddleInitial") = Value
        End Set
    End Property

    Public Property MailAddress1() As String
        Get
            MailAddress1 = NullCheckString("MailAddress1")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailAddress1") = Value
        End Set
    End Property

    Public Property MailAddress2() As String
        Get
            MailAddress2 = NullCheckString("MailAddress2")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailAddress2") = Value
        End Set
    End Property

    Public Property MailCity() As String
        Get
            MailCity = NullCheckString("MailCity")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailCity") = Value
        End Set
    End Property

    Public Property MailState() As String
        Get
            MailState = NullCheckString("MailState")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailState") = Value
        End Set
    End Property

    Public Property MailZip() As String
        Get
            MailZip = NullCheckString("MailZip")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MailZip") = Value
        End Set
    End Property

    Public Property HomeNumber() As String
        Get
            HomeNumber = NullCheckString("HomeNumber")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("HomeNumber") = Value
        End Set
    End Property

    Public Property WorkNumber() As String
        Get
            WorkNumber = NullCheckString("WorkNumber")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("WorkNumber") = Value
        End Set
    End Property

    Public Property CellPagerNumber() As String
        Get
            CellPagerNumber = NullCheckString("CellPagerNumber")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CellPagerNumber") = Value
        End Set
    End Property

    Public Property EmergencyContactName() As String
        Get
            EmergencyContactName = NullCheckString("EmergencyContactName")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmergencyContactName") = Value
        End Set
    End Property

    Public Property EmergencyContactPhoneNumber() As String
        Get
            EmergencyContactPhoneNumber = NullCheckString("EmergencyContactPhoneNumber")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmergencyContactPhoneNumber") = Value
        End Set
    End Property

    Public Property CertificateNumber() As String
        Get
            CertificateNumber = NullCheckString("CertificateNumber")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("CertificateNumber") = Value
        End Set
    End Property

    ''' <summary>
    ''' NullCheckNumber returns a Decimal, which narrows to Short here, and DBNull reads as 0. A
    ''' stored value outside the Short range would throw OverflowException during that narrowing.
    ''' </summary>
    Public Property MedicalCertificateClass() As Short
        Get
            MedicalCertificateClass = NullCheckNumber("MedicalCertificateClass")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MedicalCertificateClass") = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter turns the stored date into text in the current culture's format, or returns ""
    ''' for DBNull. The setter stores any text IsDate accepts and DBNull for anything else, so
    ''' assigning "" or unparsable text clears the date.
    ''' </summary>
    Public Property MedicalCertificateDate() As String
        Get
            MedicalCertificateDate = NullCheckString("MedicalCertificateDate")
        End Get
        Set(ByVal Value As String)
            If IsDate(Value) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MedicalCertificateDate") = Value
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("MedicalCertificateDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same read and clear rules as MedicalCertificateDate.
    ''' </summary>
    Public Property FlightReviewDate() As String
        Get
            FlightReviewDate = NullCheckString("FlightReviewDate")
        End Get
        Set(ByVal Value As String)
            If IsDate(Value) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("FlightReviewDate") = Value
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("FlightReviewDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same read and clear rules as MedicalCertificateDate; Save sends the value as a
    ''' DateTime parameter.
    ''' </summary>
    Public Property DateOfBirth() As String
        Get
            DateOfBirth = NullCheckString("DateOfBirth")
        End Get
        Set(ByVal Value As String)
            If IsDate(Value) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DateOfBirth") = Value
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("DateOfBirth") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same read and clear rules as MedicalCertificateDate.
    ''' </summary>
    Public Property PilotCertDate() As String
        Get
            PilotCertDate = NullCheckString("PilotCertDate")
        End Get
        Set(ByVal Value As String)
            If IsDate(Value) Then
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotCertDate") = Value
            Else
                m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("PilotCertDate") = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DBNull reads as 0, and any other value is narrowed from Decimal to Short. The same rule
    ''' holds for every Rating property below.
    ''' </summary>
    Public Property RatingSolo() As Short
        Get
            RatingSolo = NullCheckNumber("RatingSolo")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingSolo") = Value
        End Set
    End Property

    Public Property RatingPrivate() As Short
        Get
            RatingPrivate = NullCheckNumber("RatingPrivate")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingPrivate") = Value
        End Set
    End Property

    Public Property RatingCommercial() As Short
        Get
            RatingCommercial = NullCheckNumber("RatingCommercial")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCommercial") = Value
        End Set
    End Property

    Public Property RatingATP() As Short
        Get
            RatingATP = NullCheckNumber("RatingATP")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingATP") = Value
        End Set
    End Property

    Public Property RatingInstrument() As Short
        Get
            RatingInstrument = NullCheckNumber("RatingInstrument")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingInstrument") = Value
        End Set
    End Property

    Public Property RatingMultiEngine() As Short
        Get
            RatingMultiEngine = NullCheckNumber("RatingMultiEngine")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingMultiEngine") = Value
        End Set
    End Property

    Public Property RatingCFI() As Short
        Get
            RatingCFI = NullCheckNumber("RatingCFI")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFI") = Value
        End Set
    End Property

    Public Property RatingCFII() As Short
        Get
            RatingCFII = NullCheckNumber("RatingCFII")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFII") = Value
        End Set
    End Property

    Public Property RatingCFIME() As Short
        Get
            RatingCFIME = NullCheckNumber("RatingCFIME")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingCFIME") = Value
        End Set
    End Property

    Public Property RatingHelicopter() As Short
        Get
            RatingHelicopter = NullCheckNumber("RatingHelicopter")
        End Get
        Set(ByVal Value As Short)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("RatingHelicopter") = Value
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            EmailAddress = NullCheckString("EmailAddress")
        End Get
        Set(ByVal Value As String)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("EmailAddress") = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer form of the same null rule, so DBNull reads as 0.
    ''' </summary>
    Public Property HomeLocationID() As Integer
        Get
            HomeLocationID = NullCheckNumber("HomeLocationID")
        End Get
        Set(ByVal Value As Integer)
            m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item("HomeLocationID") = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The string getters share this null rule: DBNull gives "". Anything else goes through the
    ''' implicit conversion Option Strict Off allows, so dates and numbers come back as text.
    ''' </summary>
    Private Function NullCheckString(ByVal strFieldname As String) As String
        If m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckString = ""
        Else
            NullCheckString = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item(strFieldname)
        End If
    End Function
    ''' <summary>
    ''' Returns Decimal so that any numeric column can be read, and each caller narrows it to its
    ''' own type. DBNull reads as 0, so a getter cannot tell a missing value from a stored 0.
    ''' </summary>
    Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
        If m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckNumber = 0
        Else
            NullCheckNumber = m_objDS.Tables(0).Rows(m_lngCurrentRecord).Item(strFieldname)
        End If
    End Function

End Class
