' Stand-in for the ZensaLio web services (ws_WebUser, ws_Pilot, ws_Plane, ws_Schedule, ws_Account,
' ws_Order): a small SOAP 1.1 server (document/literal, wrapped) on 127.0.0.1 that keeps each
' company's data in a DataSet, first filled from seed.xml and saved to the data file after each
' change. Only the web methods the JALRADOR wrappers call are served.
'   dotnet ZensaLioStandIn.dll PORT DATAFILE

Module ZensaLioStandIn

    Private ReadOnly SoapNs As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private ReadOnly SchemaNs As XNamespace = "http://www.w3.org/2001/XMLSchema"
    Private ReadOnly DiffgramNs As XNamespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
    Private ReadOnly m_objData As New DataSet
    Private ReadOnly m_colSessions As New Dictionary(Of String, Integer)
    Private m_strDataFile As String

    Sub Main(ByVal args() As String)
        m_strDataFile = args(1)
        m_objData.ReadXml(If(File.Exists(m_strDataFile), m_strDataFile, Path.Combine(AppContext.BaseDirectory, "seed.xml")), XmlReadMode.ReadSchema)
        m_objData.AcceptChanges()
        Dim objListener As New HttpListener
        objListener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        objListener.Start()
        Console.WriteLine("ZensaLio stand-in listening on port " & args(0))
        Do
            Handle(objListener.GetContext())
        Loop
    End Sub

    Private Sub Handle(ByVal objContext As HttpListenerContext)
        Dim objBody As XElement
        Dim intStatus As Integer = 200
        Try
            Dim objCall As XElement = XDocument.Load(objContext.Request.InputStream).Root.Element(SoapNs + "Body").Elements().First()
            Dim strService As String = Path.GetFileNameWithoutExtension(objContext.Request.Url.AbsolutePath).Replace("ws_", "")
            objBody = New XElement(objCall.Name.Namespace + (objCall.Name.LocalName & "Response"))
            Dim objResult As Object = Invoke(strService, objCall, objBody)
            objBody.AddFirst(ValueElement(objCall.Name.Namespace + (objCall.Name.LocalName & "Result"), objResult))
        Catch ex As Exception
            intStatus = 500
            objBody = New XElement(SoapNs + "Fault", New XElement("faultcode", "soap:Server"), New XElement("faultstring", ex.Message), New XElement("detail"))
        End Try
        Dim objEnvelope As New XElement(SoapNs + "Envelope", New XAttribute(XNamespace.Xmlns + "soap", SoapNs), New XElement(SoapNs + "Body", objBody))
        objContext.Response.StatusCode = intStatus
        objContext.Response.ContentType = "text/xml; charset=utf-8"
        Using objWriter As New StreamWriter(objContext.Response.OutputStream)
            objWriter.Write(objEnvelope.ToString(SaveOptions.DisableFormatting))
        End Using
    End Sub

    ''' <summary>Runs one web method for the company signed on with the call's strWebUserID.</summary>
    Private Function Invoke(ByVal strService As String, ByVal objCall As XElement, ByVal objResponse As XElement) As Object
        Dim strMethod As String = objCall.Name.LocalName
        Dim Arg = Function(strName As String) CStr(objCall.Element(objCall.Name.Namespace + strName))
        Dim intCompany As Integer

        Select Case strMethod
            Case "Login"
                Dim objUser = m_objData.Tables("WebUser").Select().FirstOrDefault(Function(r) Text(r, "UserName") = Arg("strUserName") AndAlso Text(r, "Password") = Arg("strPassword"))
                If objUser Is Nothing Then Return ""
                Dim strID As String = Guid.NewGuid().ToString()
                m_colSessions(strID) = CInt(objUser("CompanyID"))
                Return strID
            Case "Get_PaymentTypes"
                Return Rows("PaymentType", -1, Function(r) True)
        End Select

        If Not m_colSessions.TryGetValue(If(Arg("strWebUserID"), ""), intCompany) Then Throw New InvalidOperationException("Web user is not signed on.")

        Select Case strMethod
            Case "Logoff"
                m_colSessions.Remove(Arg("strWebUserID"))
                objResponse.Add(New XElement(objCall.Name.Namespace + "strWebUserID", ""))
                Return True
            Case "Get_Order_Item_Types"
                Return Rows("OrderItemType", -1, Function(r) True)
            Case "Get_By_ForeignKey", "Get_By_ForeignKey_ELDELIX"
                Return Rows(strService, intCompany, Function(r) Text(r, "ForeignKey") = Arg("strForeignKey"))
            Case "Get_By_EmptyEditSequence", "Get_By_EmptyEditSequence_ELDELIX", "Get_By_EmptyEditSequenceAndUserID"
                Return Rows(strService, intCompany, Function(r) Text(r, "EditSequence") = "")
            Case "Get_ByEmptyEditSequence", "Get_OrdersByEmptyEditSequence"
                Return Rows(strService, intCompany, Function(r) Text(r, "EditSequence") = "" AndAlso Time(r, "UpdateDateTime") >= ToDate(Arg("strFromDateTime")))
            Case "Get_By_UpdateDateTime", "Get_ByUpdateDateTime", "Get_OrdersByUpdateDateTime"
                Return Rows(strService, intCompany, Function(r) Time(r, "UpdateDateTime") >= ToDate(Arg("strUpdateDateTime")))
            Case "Get_By_ID"
                Return Rows(strService, intCompany, Function(r) Text(r, "ID") = Arg("lngID"))
            Case "Get_ForTotalFBO"
                ' The events in the window not yet synced: dispatch reads EditSequence, the
                ' schedule EditSequence2.
                Dim strSide As String = If(CBool(Arg("blnDispatch")), "", "2")
                Return Rows(strService, intCompany, Function(r) Text(r, "EditSequence" & strSide) = "" _
                    AndAlso Time(r, "StartDateTime") >= ToDate(Arg("strStartDateTime")) AndAlso Time(r, "StartDateTime") <= ToDate(Arg("strEndDateTime")))
            Case "ResetEditSequence"
                For Each objRow As DataRow In m_objData.Tables(strService).Select("CompanyID = " & intCompany)
                    If Text(objRow, "EditSequence") = "" AndAlso Time(objRow, "UpdateDateTime") >= ToDate(Arg("strFromDateTime")) Then objRow("EditSequence") = objRow("ID")
                Next
            Case "Save", "SaveList", "SaveListELDELIX", "SaveForTotalFBO"
                For Each objRow As DataRow In DataSetArg(objCall).Tables(0).Rows
                    If strMethod = "SaveForTotalFBO" AndAlso Text(objRow, "EditSequence2") = "-1" Then
                        For Each objEvent As DataRow In Rows(strService, intCompany, Function(r) Text(r, "ForeignKey2") = Text(objRow, "ForeignKey2")).Tables(0).Rows
                            m_objData.Tables(strService).Select("ID = " & objEvent("ID").ToString())(0).Delete()
                        Next
                    ElseIf objRow.RowState = DataRowState.Added OrElse objRow.RowState = DataRowState.Modified Then
                        SaveRow(m_objData.Tables(strService), intCompany, objRow)
                    End If
                Next
            Case "SaveSetConfirmedForTotalFBO"
                For Each objRow As DataRow In DataSetArg(objCall).Tables(0).Rows
                    For Each objEvent As DataRow In m_objData.Tables(strService).Select("CompanyID = " & intCompany)
                        If Text(objEvent, "ForeignKey") = Text(objRow, "DispID") Then objEvent("Confirmed") = 1
                    Next
                Next
            Case "SaveCheckOutsBatchByForeignKeyELDELIX"
                SaveCheckOuts(DataSetArg(objCall), intCompany)
            Case Else
                Throw New NotSupportedException(strService & "." & strMethod & " is not served by this stand-in.")
        End Select

        m_objData.AcceptChanges()
        m_objData.WriteXml(m_strDataFile, XmlWriteMode.WriteSchema)
        Return True
    End Function

    ''' <summary>
    ''' Adds a row, or updates the one it came from: a changed row by its ID, with all its values,
    ''' or a new schedule event by its ForeignKey2 (the ELDELIX reservation), with the values set.
    ''' </summary>
    Private Sub SaveRow(ByVal objTable As DataTable, ByVal intCompany As Integer, ByVal objSent As DataRow)
        Dim objTarget As DataRow = Nothing
        Dim strKey As String = If(objSent.RowState = DataRowState.Modified, "ID", "ForeignKey2")

        If objSent.Table.Columns.Contains(strKey) AndAlso Text(objSent, strKey) <> "" Then
            objTarget = objTable.Select("CompanyID = " & intCompany).FirstOrDefault(Function(r) Text(r, strKey) = Text(objSent, strKey))
        End If
        If objTarget Is Nothing Then
            objTarget = objTable.NewRow()
            objTarget("ID") = If(objTable.Rows.Count = 0, 1, objTable.Compute("MAX(ID)", "") + 1)
            objTarget("CompanyID") = intCompany
            objTable.Rows.Add(objTarget)
        End If
        For Each objColumn As DataColumn In objSent.Table.Columns
            Dim objValue As Object = objSent(objColumn)
            If objTable.Columns.Contains(objColumn.ColumnName) AndAlso objColumn.ColumnName <> "ID" AndAlso objColumn.ColumnName <> "CompanyID" _
                    AndAlso Not (IsDBNull(objValue) AndAlso objSent.RowState = DataRowState.Added) AndAlso Not (objValue.ToString() = "" AndAlso objTable.Columns(objColumn.ColumnName).DataType IsNot GetType(String)) Then
                If objColumn.ColumnName.EndsWith("DateTime") AndAlso Not IsDBNull(objValue) AndAlso objValue.ToString() <> "" Then objValue = ToDate(objValue.ToString()).ToString("yyyy-MM-dd HH:mm:ss")
                objTarget(objColumn.ColumnName) = objValue
            End If
        Next
        If objTable.Columns.Contains("UpdateDateTime") Then objTarget("UpdateDateTime") = Now.ToString("yyyy-MM-dd HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Each row names an ELDELIX pilot and aircraft; the pair is recorded as a check-out of the
    ''' pilot and plane whose ForeignKeys they are, or dropped when the row says Deleted.
    ''' </summary>
    Private Sub SaveCheckOuts(ByVal objDS As DataSet, ByVal intCompany As Integer)
        Dim objCheckOuts As DataTable = m_objData.Tables("CheckOut")
        If objDS.Tables.Count = 0 Then Return
        For Each objRow As DataRow In objDS.Tables(0).Rows
            Dim objPilot = Linked("Pilot", intCompany, Text(objRow, "PilotID"))
            Dim objPlane = Linked("Plane", intCompany, Text(objRow, "AircraftID"))
            If objPilot Is Nothing OrElse objPlane Is Nothing Then Continue For
            Dim objCheckOut = objCheckOuts.Select("PilotID = " & objPilot("ID").ToString() & " AND PlaneID = " & objPlane("ID").ToString()).FirstOrDefault()
            If objRow.Table.Columns.Contains("Deleted") AndAlso Text(objRow, "Deleted") <> "" AndAlso Convert.ToBoolean(objRow("Deleted")) Then
                If objCheckOut IsNot Nothing Then objCheckOut.Delete()
            ElseIf objCheckOut Is Nothing Then
                objCheckOuts.Rows.Add(If(objCheckOuts.Rows.Count = 0, 1, objCheckOuts.Compute("MAX(ID)", "") + 1), intCompany, objPilot("ID"), objPlane("ID"))
            End If
        Next
    End Sub

    ''' <summary>A copy of the company's rows that pass the test, with the table's columns.</summary>
    Private Function Rows(ByVal strTable As String, ByVal intCompany As Integer, ByVal objTest As Func(Of DataRow, Boolean)) As DataSet
        Dim objDS As New DataSet("ZensaLio")
        Dim objTable As DataTable = m_objData.Tables(strTable).Clone()
        objDS.Tables.Add(objTable)
        For Each objRow As DataRow In m_objData.Tables(strTable).Rows
            If (intCompany = -1 OrElse CInt(objRow("CompanyID")) = intCompany) AndAlso objTest(objRow) Then objTable.ImportRow(objRow)
        Next
        If strTable = "Schedule" Then
            ' An event names its pilot, instructor and plane by their ELDELIX keys; their names and
            ' the pilot's location come from those records.
            For Each objEvent As DataRow In objTable.Rows
                Dim objPilot = Linked("Pilot", intCompany, Text(objEvent, "PilotID"))
                Dim objInstructor = Linked("Pilot", intCompany, Text(objEvent, "InstructorID"))
                Dim objPlane = Linked("Plane", intCompany, Text(objEvent, "PlaneID"))
                If objPilot IsNot Nothing Then
                    objEvent("PilotLocationID") = objPilot("TotalFBOLocationID")
                    objEvent("PilotName") = Text(objPilot, "FirstName") & " " & Text(objPilot, "LastName")
                End If
                If objInstructor IsNot Nothing Then objEvent("InstructorName") = Text(objInstructor, "FirstName") & " " & Text(objInstructor, "LastName")
                If objPlane IsNot Nothing Then objEvent("PlaneDescriptor") = Text(objPlane, "TailNumber")
            Next
            objTable.AcceptChanges()
        End If
        Return objDS
    End Function

    Private Function Linked(ByVal strTable As String, ByVal intCompany As Integer, ByVal strForeignKey As String) As DataRow
        If strForeignKey = "" Then Return Nothing
        Return m_objData.Tables(strTable).Select("CompanyID = " & intCompany).FirstOrDefault(Function(r) Text(r, "ForeignKey") = strForeignKey)
    End Function

    Private Function DataSetArg(ByVal objCall As XElement) As DataSet
        Dim objParam As XElement = objCall.Element(objCall.Name.Namespace + "objDS")
        Dim objDS As New DataSet
        objDS.ReadXmlSchema(objParam.Element(SchemaNs + "schema").CreateReader())
        If objParam.Element(DiffgramNs + "diffgram") IsNot Nothing Then objDS.ReadXml(objParam.Element(DiffgramNs + "diffgram").CreateReader(), XmlReadMode.DiffGram)
        Return objDS
    End Function

    Private Function ValueElement(ByVal objName As XName, ByVal objValue As Object) As XElement
        Dim objElement As New XElement(objName)
        If TypeOf objValue Is DataSet Then
            Using objWriter As New StringWriter
                CType(objValue, DataSet).WriteXml(objWriter, XmlWriteMode.DiffGram)
                objElement.Add(XDocument.Parse(CType(objValue, DataSet).GetXmlSchema()).Root, XDocument.Parse(objWriter.ToString()).Root)
            End Using
        ElseIf TypeOf objValue Is Boolean Then
            objElement.Value = If(CBool(objValue), "true", "false")
        Else
            objElement.Value = CStr(objValue)
        End If
        Return objElement
    End Function

    Private Function Text(ByVal objRow As DataRow, ByVal strColumn As String) As String
        Return If(objRow.Table.Columns.Contains(strColumn), objRow(strColumn).ToString(), "")
    End Function

    Private Function Time(ByVal objRow As DataRow, ByVal strColumn As String) As Date
        Dim datValue As Date
        Date.TryParse(Text(objRow, strColumn), CultureInfo.InvariantCulture, DateTimeStyles.None, datValue)
        Return datValue
    End Function

    Private Function ToDate(ByVal strValue As String) As Date
        Return Date.Parse(strValue, CultureInfo.InvariantCulture)
    End Function

End Module
