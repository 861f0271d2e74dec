' Stand-in for the SQL Server that holds the ELDELIX database: a TDS 7.4 server on 127.0.0.1 for
' System.Data.SqlClient (pre-login without encryption, SQL login, SQL batches and stored procedure
' calls with OUTPUT parameters, transactions), running the T-SQL on SQLite through Engine.vb. On first start it
' runs eldelix-seed.sql, which creates the host's ELDELIX database.
'   dotnet SqlServerStandIn.dll PORT DATAFOLDER LOGIN PASSWORD
Imports System.Threading

''' <summary>
''' Imitates a SQL Server endpoint: each accepted TCP connection gets its own background thread,
''' which runs pre-login and login and then loops over whole TDS messages. Batches, stored procedure
''' calls, attentions and transaction requests go to that connection's Session. Each reply is built
''' by a TokenWriter and sent through Tds, split to the packet size taken from LOGIN7.
''' </summary>
Module Program

    Private m_objEngine As Engine
    Private m_strLogin As String
    Private m_strPassword As String

    Sub Main(ByVal args() As String)
        m_objEngine = New Engine(args(1))
        m_strLogin = args(2)
        m_strPassword = args(3)
        If Not m_objEngine.Exists("ELDELIX") Then
            Call New Session(m_objEngine, "master").RunBatch(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "eldelix-seed.sql")), New List(Of ResultSet))
        End If
        Dim objListener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        objListener.Start()
        Console.WriteLine("SQL Server stand-in listening on port " & args(0))
        Do
            Dim objClient As TcpClient = objListener.AcceptTcpClient()
            Dim objThread As New Thread(Sub() Serve(objClient))
            objThread.IsBackground = True
            objThread.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal objClient As TcpClient)
        Using objClient
            Try
                Dim objTds As New Tds(objClient.GetStream())
                Dim objSession As Session = Login(objTds)
                If objSession Is Nothing Then Return
                Dim strLoginDatabase As String = objSession.Database
                Do
                    Dim bytStatus As Byte
                    Dim bytType As Byte
                    Dim bytMessage() As Byte = objTds.Receive(bytType, bytStatus)
                    Dim objReply As New TokenWriter
                    ' All requests from all connections run one at a time under this one shared
                    ' lock, while SQL Server runs sessions concurrently and locks between them.
                    SyncLock Engine.Lock
                        ' A closed or reset connection rolls back the transaction it left open.
                        If bytMessage Is Nothing OrElse (bytStatus And &H8) <> 0 Then objSession.EndTransaction(False)
                        If bytMessage Is Nothing Then Return
                        ' SQL Server's reset also clears other session state, such as SET options
                        ' and temporary tables. Here only the open transaction and the current
                        ' database are reset.
                        If (bytStatus And &H8) <> 0 Then objSession.Database = strLoginDatabase
                        Select Case bytType
                            Case 1
                                Batch(objSession, bytMessage, objReply)
                            Case 3
                                Rpc(objSession, bytMessage, objReply)
                            Case 6
                                ' An attention gets only a DONE with the attention bit and cancels
                                ' nothing, because each request is answered in full before the
                                ' next message is read. SQL Server stops the running request.
                                objReply.Done(&HFD, &H20, 0)
                            Case 14
                                Transaction(objSession, bytMessage, objReply)
                            Case Else
                                objReply.ErrorToken(New SqlServerError("This stand-in does not take TDS messages of type " & bytType & ".", 40000))
                                objReply.Done(&HFD, &H2, 0)
                        End Select
                    End SyncLock
                    objTds.Send(4, objReply.ToArray())
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>Pre-login (no encryption) and LOGIN7: the login and password it was started with.</summary>
    Private Function Login(ByVal objTds As Tds) As Session
        Dim bytType, bytStatus As Byte
        If objTds.Receive(bytType, bytStatus) Is Nothing Then Return Nothing
        Dim objPrelogin As New MemoryStream
        ' The same pre-login reply is sent whatever the client sent, and the connection then goes
        ' straight to LOGIN7 with no TLS handshake. SQL Server negotiates options such as
        ' encryption with the client.
        Dim bytOptions()() As Byte = {New Byte() {0, 15, 0, 7, 208, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, 0}}
        Dim intOffset As Integer = bytOptions.Length * 5 + 1
        For Each bytOption As Byte() In bytOptions
            objPrelogin.Write({bytOption(0), CByte(intOffset >> 8), CByte(intOffset And 255), 0, CByte(bytOption.Length - 1)})
            intOffset += bytOption.Length - 1
        Next
        objPrelogin.WriteByte(255)
        For Each bytOption As Byte() In bytOptions
            objPrelogin.Write(bytOption, 1, bytOption.Length - 1)
        Next
        objTds.Send(4, objPrelogin.ToArray())

        Dim bytLogin() As Byte = objTds.Receive(bytType, bytStatus)
        If bytLogin Is Nothing Then Return Nothing
        objTds.PacketSize = Math.Max(512, BitConverter.ToInt32(bytLogin, 8))
        Dim Field = Function(intAt As Integer) Encoding.Unicode.GetString(bytLogin, BitConverter.ToUInt16(bytLogin, intAt), BitConverter.ToUInt16(bytLogin, intAt + 2) * 2)
        Dim strUser As String = Field(40)
        Dim bytPassword() As Byte = Enumerable.Range(0, BitConverter.ToUInt16(bytLogin, 46) * 2).Select(Function(i) bytLogin(BitConverter.ToUInt16(bytLogin, 44) + i) Xor CByte(&HA5)).Select(Function(b) CByte(((b And 15) << 4) Or (b >> 4))).ToArray()
        Dim strDatabase As String = If(Field(68) = "", "master", Field(68))

        Dim objReply As New TokenWriter
        Dim objSession As Session = Nothing
        SyncLock Engine.Lock
            Try
                If strUser <> m_strLogin OrElse Encoding.Unicode.GetString(bytPassword) <> m_strPassword Then
                    Throw New SqlServerError("Login failed for user '" & strUser & "'.", 18456, 14)
                End If
                m_objEngine.Connection(strDatabase)
                objSession = New Session(m_objEngine, strDatabase)
                objReply.EnvChange(1, strDatabase, "master")
                objReply.Collation()
                objReply.EnvChange(4, objTds.PacketSize.ToString(), objTds.PacketSize.ToString())
                objReply.LoginAck()
                objReply.Done(&HFD, 0, 0)
            Catch ex As SqlServerError
                objReply.ErrorToken(ex)
                objReply.Done(&HFD, &H2, 0)
            End Try
        End SyncLock
        objTds.Send(4, objReply.ToArray())
        Return objSession
    End Function

    Private Sub Batch(ByVal objSession As Session, ByVal bytMessage() As Byte, ByVal objReply As TokenWriter)
        Dim intStart As Integer = BitConverter.ToInt32(bytMessage, 0)
        Dim colResults As New List(Of ResultSet)
        Try
            objSession.RunBatch(Encoding.Unicode.GetString(bytMessage, intStart, bytMessage.Length - intStart), colResults)
            For Each objResult As ResultSet In colResults
                objReply.Results(objResult, &HFD)
            Next
            objReply.Done(&HFD, &H10, objSession.RowCount)
        Catch ex As SqlServerError
            For Each objResult As ResultSet In colResults
                objReply.Results(objResult, &HFD)
            Next
            objReply.ErrorToken(ex)
            objReply.Done(&HFD, &H2, 0)
        End Try
    End Sub

    ''' <summary>A transaction manager request: begin, commit or roll back the session's transaction.</summary>
    Private Sub Transaction(ByVal objSession As Session, ByVal bytMessage() As Byte, ByVal objReply As TokenWriter)
        ' The same descriptor is handed back for every transaction, while SQL Server issues a new
        ' one for each.
        Dim bytDescriptor() As Byte = BitConverter.GetBytes(1L)
        Try
            ' Only the request type is read. The isolation level and transaction name in the rest
            ' of the request are ignored.
            Select Case BitConverter.ToUInt16(bytMessage, BitConverter.ToInt32(bytMessage, 0))
                Case 5
                    objSession.BeginTransaction()
                    objReply.TransactionChange(8, bytDescriptor, {})
                Case 7
                    objSession.EndTransaction(True)
                    objReply.TransactionChange(9, {}, bytDescriptor)
                Case 8
                    objSession.EndTransaction(False)
                    objReply.TransactionChange(10, {}, bytDescriptor)
                Case Else
                    Throw New SqlServerError("This stand-in takes only begin, commit and rollback transaction requests.", 40000)
            End Select
            objReply.Done(&HFD, 0, 0)
        Catch ex As SqlServerError
            objReply.ErrorToken(ex)
            objReply.Done(&HFD, &H2, 0)
        End Try
    End Sub

    ''' <summary>A stored procedure call: its results, return status, OUTPUT values and DONEPROC.</summary>
    Private Sub Rpc(ByVal objSession As Session, ByVal bytMessage() As Byte, ByVal objReply As TokenWriter)
        Dim objReader As New BinaryReader(New MemoryStream(bytMessage), Encoding.Unicode)
        objReader.BaseStream.Position = BitConverter.ToInt32(bytMessage, 0)
        Dim intNameLength As Integer = objReader.ReadUInt16()
        Dim strProcedure As String = If(intNameLength = &HFFFF, "#" & objReader.ReadUInt16(), New String(objReader.ReadChars(intNameLength)))
        objReader.ReadUInt16()
        Dim colArgs As New List(Of KeyValuePair(Of String, Variable))
        Dim colOutput As New List(Of Integer)
        While objReader.BaseStream.Position < bytMessage.Length
            Dim strName As String = New String(objReader.ReadChars(objReader.ReadByte()))
            If (objReader.ReadByte() And 1) <> 0 Then colOutput.Add(colArgs.Count)
            colArgs.Add(New KeyValuePair(Of String, Variable)(strName, TokenReader.Value(objReader)))
        End While

        Dim colResults As New List(Of ResultSet)
        Try
            Dim intStatus As Integer
            If strProcedure = "#10" Then
                ' Only the statement text in the first argument runs, and the other arguments are
                ' not bound. SQL Server's sp_executesql binds them as parameters of that
                ' statement.
                objSession.RunBatch(CStr(colArgs(0).Value.Value), colResults)
            Else
                intStatus = objSession.RunProcedure(strProcedure, colArgs, colResults)
            End If
            For Each objResult As ResultSet In colResults
                objReply.Results(objResult, &HFF)
            Next
            objReply.ReturnStatus(intStatus)
            For Each intIndex As Integer In colOutput
                objReply.ReturnValue(intIndex, colArgs(intIndex).Key, colArgs(intIndex).Value)
            Next
            objReply.Done(&HFE, 0, 0)
        Catch ex As SqlServerError
            For Each objResult As ResultSet In colResults
                objReply.Results(objResult, &HFF)
            Next
            objReply.ErrorToken(ex)
            objReply.Done(&HFE, &H2, 0)
        End Try
    End Sub

End Module

''' <summary>TDS packets: reads a whole message, and sends one split to the packet size.</summary>
Public Class Tds
    Private ReadOnly m_objStream As Stream
    Public PacketSize As Integer = 4096

    Public Sub New(ByVal objStream As Stream)
        m_objStream = objStream
    End Sub

    Public Function Receive(ByRef bytType As Byte, ByRef bytStatus As Byte) As Byte()
        Dim objMessage As New MemoryStream
        Do
            Dim bytHeader() As Byte = ReadExactly(8)
            If bytHeader Is Nothing Then Return Nothing
            bytType = bytHeader(0)
            bytStatus = bytHeader(1)
            objMessage.Write(ReadExactly((CInt(bytHeader(2)) << 8 Or bytHeader(3)) - 8))
            If (bytStatus And 1) <> 0 Then Return objMessage.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal intCount As Integer) As Byte()
        Dim bytData(intCount - 1) As Byte
        Dim intRead As Integer = 0
        While intRead < intCount
            Dim intGot As Integer = m_objStream.Read(bytData, intRead, intCount - intRead)
            If intGot = 0 Then Return Nothing
            intRead += intGot
        End While
        Return bytData
    End Function

    Public Sub Send(ByVal bytType As Byte, ByVal bytData() As Byte)
        Dim intOffset As Integer = 0
        Dim bytPacket As Byte = 1
        Do
            Dim intLength As Integer = Math.Min(PacketSize - 8, bytData.Length - intOffset)
            Dim blnLast As Boolean = intOffset + intLength >= bytData.Length
            m_objStream.Write({bytType, CByte(If(blnLast, 1, 0)), CByte((intLength + 8) >> 8), CByte((intLength + 8) And 255), 0, 0, bytPacket, 0})
            m_objStream.Write(bytData, intOffset, intLength)
            intOffset += intLength
            bytPacket = CByte((bytPacket + 1) And 255)
            If blnLast Then Exit Do
        Loop
        m_objStream.Flush()
    End Sub
End Class

''' <summary>Reads an RPC parameter's TYPE_INFO and value.</summary>
Public Class TokenReader
    Public Shared Function Value(ByVal objReader As BinaryReader) As Variable
        Dim bytType As Byte = objReader.ReadByte()
        Select Case bytType
            Case &H26, &H68, &H6D, &H6E, &H6F
                objReader.ReadByte()
                Dim intLength As Integer = objReader.ReadByte()
                Dim objVariable As New Variable With {.SqlType = {"bigint", "bit", "float", "money", "datetime"}({&H26, &H68, &H6D, &H6E, &H6F}.ToList().IndexOf(bytType))}
                If intLength = 0 Then Return objVariable
                Dim bytValue() As Byte = objReader.ReadBytes(intLength)
                Select Case bytType
                    Case &H26
                        objVariable.Value = If(intLength = 1, bytValue(0), If(intLength = 2, BitConverter.ToInt16(bytValue, 0), If(intLength = 4, BitConverter.ToInt32(bytValue, 0), BitConverter.ToInt64(bytValue, 0))))
                    Case &H68
                        objVariable.Value = bytValue(0) <> 0
                    Case &H6D
                        objVariable.Value = If(intLength = 4, CDbl(BitConverter.ToSingle(bytValue, 0)), BitConverter.ToDouble(bytValue, 0))
                    Case &H6E
                        objVariable.Value = If(intLength = 4, BitConverter.ToInt32(bytValue, 0), (CLng(BitConverter.ToInt32(bytValue, 0)) << 32) Or BitConverter.ToUInt32(bytValue, 4)) / 10000D
                    Case &H6F
                        objVariable.Value = If(intLength = 4, New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(bytValue, 0)).AddMinutes(BitConverter.ToUInt16(bytValue, 2)),
                                               New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(bytValue, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(bytValue, 4) * 10 / 3.0)))
                End Select
                Return objVariable
            Case &H6A, &H6C
                Dim bytScale As Byte = objReader.ReadBytes(3)(2)
                Dim intLength As Integer = objReader.ReadByte()
                Dim objVariable As New Variable With {.SqlType = "money"}
                If intLength = 0 Then Return objVariable
                Dim blnPositive As Boolean = objReader.ReadByte() = 1
                Dim bytMagnitude() As Byte = objReader.ReadBytes(intLength - 1).Concat({CByte(0)}).ToArray()
                objVariable.Value = CDec(New Numerics.BigInteger(bytMagnitude)) / CDec(Math.Pow(10, bytScale)) * If(blnPositive, 1, -1)
                Return objVariable
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim intMax As Integer = objReader.ReadUInt16()
                If bytType <> &HA5 AndAlso bytType <> &HAD Then objReader.ReadBytes(5)
                Dim objVariable As New Variable With {.SqlType = "nvarchar"}
                Dim bytValue() As Byte
                If intMax = &HFFFF Then
                    Dim lngTotal As ULong = objReader.ReadUInt64()
                    If lngTotal = ULong.MaxValue Then Return objVariable
                    Dim objData As New MemoryStream
                    Do
                        Dim intChunk As Integer = objReader.ReadInt32()
                        If intChunk = 0 Then Exit Do
                        objData.Write(objReader.ReadBytes(intChunk))
                    Loop
                    bytValue = objData.ToArray()
                Else
                    Dim intLength As Integer = objReader.ReadUInt16()
                    If intLength = &HFFFF Then Return objVariable
                    bytValue = objReader.ReadBytes(intLength)
                End If
                ' Non-Unicode text is decoded as Latin-1, and the collation bytes skipped above
                ' are not used. SQL Server would use the code page of the parameter's collation.
                objVariable.Value = If(bytType = &HE7 OrElse bytType = &HEF, Encoding.Unicode.GetString(bytValue), Encoding.Latin1.GetString(bytValue))
                Return objVariable
            Case Else
                Throw New SqlServerError("This stand-in does not take parameters of TDS type " & bytType & ".", 40000)
        End Select
    End Function
End Class

''' <summary>Writes the TDS tokens of a reply.</summary>
Public Class TokenWriter
    Private ReadOnly m_objData As New MemoryStream
    Private ReadOnly m_objWriter As New BinaryWriter(m_objData, Encoding.Unicode)
    Private Shared ReadOnly CollationBytes() As Byte = {9, 4, &HD0, 0, &H34}

    Public Function ToArray() As Byte()
        m_objWriter.Flush()
        Return m_objData.ToArray()
    End Function

    Private Sub BVarChar(ByVal strValue As String)
        m_objWriter.Write(CByte(strValue.Length))
        m_objWriter.Write(Encoding.Unicode.GetBytes(strValue))
    End Sub

    Private Sub Token(ByVal bytToken As Byte, ByVal objBody As Action(Of TokenWriter))
        Dim objInner As New TokenWriter
        objBody(objInner)
        Dim bytBody() As Byte = objInner.ToArray()
        m_objWriter.Write(bytToken)
        m_objWriter.Write(CUShort(bytBody.Length))
        m_objWriter.Write(bytBody)
    End Sub

    Public Sub EnvChange(ByVal bytType As Byte, ByVal strNew As String, ByVal strOld As String)
        Token(&HE3, Sub(w)
                        w.m_objWriter.Write(bytType)
                        w.BVarChar(strNew)
                        w.BVarChar(strOld)
                    End Sub)
    End Sub

    ''' <summary>ENVCHANGE for a transaction begun (8), committed (9) or rolled back (10).</summary>
    Public Sub TransactionChange(ByVal bytType As Byte, ByVal bytNew() As Byte, ByVal bytOld() As Byte)
        Token(&HE3, Sub(w)
                        w.m_objWriter.Write(bytType)
                        w.m_objWriter.Write(CByte(bytNew.Length))
                        w.m_objWriter.Write(bytNew)
                        w.m_objWriter.Write(CByte(bytOld.Length))
                        w.m_objWriter.Write(bytOld)
                    End Sub)
    End Sub

    Public Sub Collation()
        Token(&HE3, Sub(w)
                        w.m_objWriter.Write(CByte(7))
                        w.m_objWriter.Write(CByte(5))
                        w.m_objWriter.Write(CollationBytes)
                        w.m_objWriter.Write(CByte(0))
                    End Sub)
    End Sub

    Public Sub LoginAck()
        Token(&HAD, Sub(w)
                        w.m_objWriter.Write(CByte(1))
                        ' The TDS version and server version acknowledged here are fixed, whatever
                        ' version the client's LOGIN7 asked for.
                        w.m_objWriter.Write(New Byte() {&H74, 0, 0, 4})
                        w.BVarChar("Microsoft SQL Server")
                        w.m_objWriter.Write(New Byte() {15, 0, 7, 208})
                    End Sub)
    End Sub

    Public Sub ErrorToken(ByVal objError As SqlServerError)
        Token(&HAA, Sub(w)
                        w.m_objWriter.Write(objError.Number)
                        w.m_objWriter.Write(CByte(1))
                        w.m_objWriter.Write(objError.Severity)
                        w.m_objWriter.Write(CUShort(objError.Message.Length))
                        w.m_objWriter.Write(Encoding.Unicode.GetBytes(objError.Message))
                        w.BVarChar("ELDELIX-STANDIN")
                        w.BVarChar("")
                        w.m_objWriter.Write(1)
                    End Sub)
    End Sub

    Public Sub Done(ByVal bytToken As Byte, ByVal intStatus As Integer, ByVal lngCount As Long)
        m_objWriter.Write(bytToken)
        m_objWriter.Write(CUShort(intStatus))
        m_objWriter.Write(CUShort(&HC1))
        m_objWriter.Write(lngCount)
    End Sub

    Public Sub ReturnStatus(ByVal intStatus As Integer)
        m_objWriter.Write(CByte(&H79))
        m_objWriter.Write(intStatus)
    End Sub

    Public Sub ReturnValue(ByVal intOrdinal As Integer, ByVal strName As String, ByVal objValue As Variable)
        m_objWriter.Write(CByte(&HAC))
        m_objWriter.Write(CUShort(intOrdinal))
        BVarChar(strName)
        m_objWriter.Write(CByte(1))
        m_objWriter.Write(0)
        m_objWriter.Write(CUShort(1))
        Dim strType As String = If(Session.Kind(objValue.SqlType) = "string", "nvarchar(4000)", objValue.SqlType)
        TypeInfo(strType)
        Value(strType, objValue.Value)
    End Sub

    ''' <summary>COLMETADATA, a ROW for each row, and a DONE (or DONEINPROC) with the row count.</summary>
    Public Sub Results(ByVal objResult As ResultSet, ByVal bytDone As Byte)
        m_objWriter.Write(CByte(&H81))
        m_objWriter.Write(CUShort(objResult.Names.Count))
        For intIndex As Integer = 0 To objResult.Names.Count - 1
            m_objWriter.Write(0)
            m_objWriter.Write(CUShort(1))
            TypeInfo(objResult.Types(intIndex))
            BVarChar(objResult.Names(intIndex))
        Next
        For Each objRow As Object() In objResult.Rows
            m_objWriter.Write(CByte(&HD1))
            For intIndex As Integer = 0 To objResult.Names.Count - 1
                Value(objResult.Types(intIndex), objRow(intIndex))
            Next
        Next
        Done(bytDone, &H11, objResult.Rows.Count)
    End Sub

    Private Sub TypeInfo(ByVal strType As String)
        Select Case Session.Kind(strType)
            Case "int", "smallint", "tinyint", "bigint"
                m_objWriter.Write(New Byte() {&H26, IntSize(strType)})
            Case "bit"
                m_objWriter.Write(New Byte() {&H68, 1})
            Case "float"
                m_objWriter.Write(New Byte() {&H6D, 8})
            Case "money"
                m_objWriter.Write(New Byte() {&H6E, 8})
            Case "datetime"
                m_objWriter.Write(New Byte() {&H6F, 8})
            Case "xml"
                m_objWriter.Write(New Byte() {&HF1, 0})
            Case Else
                m_objWriter.Write(CByte(&HE7))
                m_objWriter.Write(CUShort(If(strType = "nvarchar(4000)", 8000, &HFFFF)))
                m_objWriter.Write(CollationBytes)
        End Select
    End Sub

    Private Shared Function IntSize(ByVal strType As String) As Byte
        Return If(Session.Kind(strType) = "bigint", 8, If(Session.Kind(strType) = "smallint", 2, If(Session.Kind(strType) = "tinyint", 1, 4)))
    End Function

    Private Sub Value(ByVal strType As String, ByVal objValue As Object)
        Dim blnNull As Boolean = objValue Is Nothing OrElse IsDBNull(objValue)
        Select Case Session.Kind(strType)
            Case "int", "smallint", "tinyint", "bigint"
                If blnNull Then m_objWriter.Write(CByte(0)) : Return
                Dim lngValue As Long = Convert.ToInt64(Session.Coerce(objValue, "bigint"))
                m_objWriter.Write(IntSize(strType))
                m_objWriter.Write(BitConverter.GetBytes(lngValue), 0, IntSize(strType))
            Case "bit"
                If blnNull Then m_objWriter.Write(CByte(0)) : Return
                m_objWriter.Write(New Byte() {1, CByte(Session.Coerce(objValue, "bit"))})
            Case "float"
                If blnNull Then m_objWriter.Write(CByte(0)) : Return
                m_objWriter.Write(CByte(8))
                m_objWriter.Write(CDbl(Session.Coerce(objValue, "float")))
            Case "money"
                If blnNull Then m_objWriter.Write(CByte(0)) : Return
                Dim lngValue As Long = CLng(Math.Round(Convert.ToDecimal(Session.Coerce(objValue, "money")) * 10000D))
                m_objWriter.Write(CByte(8))
                m_objWriter.Write(CInt(lngValue >> 32))
                m_objWriter.Write(CUInt(lngValue And &HFFFFFFFFL))
            Case "datetime"
                If blnNull Then m_objWriter.Write(CByte(0)) : Return
                Dim datValue As Date = Session.Coerce(objValue, "datetime")
                m_objWriter.Write(CByte(8))
                m_objWriter.Write(CInt((datValue.Date - New Date(1900, 1, 1)).TotalDays))
                m_objWriter.Write(CUInt(Math.Round(datValue.TimeOfDay.TotalMilliseconds * 0.3)))
            Case Else
                If strType = "nvarchar(4000)" Then
                    If blnNull Then m_objWriter.Write(CUShort(&HFFFF)) : Return
                    Dim bytText() As Byte = Encoding.Unicode.GetBytes(CStr(Session.Coerce(objValue, "nvarchar")))
                    m_objWriter.Write(CUShort(bytText.Length))
                    m_objWriter.Write(bytText)
                    Return
                End If
                If blnNull Then m_objWriter.Write(ULong.MaxValue) : Return
                Dim bytValue() As Byte = Encoding.Unicode.GetBytes(CStr(Session.Coerce(objValue, "nvarchar")))
                m_objWriter.Write(CULng(bytValue.Length))
                If bytValue.Length > 0 Then
                    m_objWriter.Write(bytValue.Length)
                    m_objWriter.Write(bytValue)
                End If
                m_objWriter.Write(0)
        End Select
    End Sub
End Class
