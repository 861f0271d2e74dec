' Account transaction rows are loaded from the Account web service into a DataSet, and each Get_
' method replaces that set and points mobjTable at its first table. The properties then read and
' write columns of the row at CurrentRecord. Their getters pass through NullCheckString and
' NullCheckNumber, so DBNull comes back as "" or 0. A Get_ call must come first, because
' RecordCount and every column property need mobjTable and Save needs mobjDS. Service failures are
' rethrown with this class's method name appended to the exception's Source.
Imports System.Web
Imports System.Web.Mail
Imports JALRADOR.com.zensalio.www.Date
Imports JALRADOR.com.zensalio.www.Account
'*********************************************
'*	Class: JALRADOR.jalrador_Account
'*	Purpose: to handle the account(payment) obcjects
'*********************************************

Public Class jalrador_Account
	''' <summary>
	''' Holds the whole DataSet from the last Get_ call; mobjTable is its first table, so edits made
	''' through the properties are in the set that Save sends.
	''' </summary>
	Private mobjDS As DataSet
	Private mobjTable As DataTable
	''' <summary>
	''' Row cursor, 0 by default; it is not bounds-checked and is not reset when a new set is
	''' loaded, so it can point past the new row count.
	''' </summary>
	Private mlngCurrentRecord As Integer


	Public Property CurrentRecord() As Integer
		Get
			CurrentRecord = mlngCurrentRecord
		End Get
		Set(ByVal Value As Integer)
			mlngCurrentRecord = Value
		End Set
	End Property

	Public ReadOnly Property RecordCount() As Integer
		Get
			RecordCount = mobjTable.Rows.Count
		End Get
	End Property

	Public Property ID() As Long
		Get
			' Read without a DBNull check, unlike the other columns, so a null ID fails on the
			' conversion to Long.
			ID = mobjTable.Rows(mlngCurrentRecord).Item("ID")
		End Get
		Set(ByVal Value As Long)
			mobjTable.Rows(mlngCurrentRecord).Item("ID") = Value
		End Set
	End Property

	Public Property TransTypeID() As Long
		Get
			' The Decimal from NullCheckNumber is narrowed to Long, which rounds to the nearest
			' even value, so 2.5 becomes 2 and 3.5 becomes 4.
			TransTypeID = NullCheckNumber("TransTypeID")
		End Get
		Set(ByVal Value As Long)
			mobjTable.Rows(mlngCurrentRecord).Item("TransTypeID") = Value
		End Set
	End Property

	Public Property TransTypeDescription() As String
		Get
			TransTypeDescription = NullCheckString("TransTypeDescription")
		End Get
		Set(ByVal Value As String)
			mobjTable.Rows(mlngCurrentRecord).Item("TransTypeDescription") = Value
		End Set
	End Property

	Public Property PaymentTypeID() As Long
		Get
			PaymentTypeID = NullCheckNumber("PaymentTypeID")
		End Get
		Set(ByVal Value As Long)
			mobjTable.Rows(mlngCurrentRecord).Item("PaymentTypeID") = Value
		End Set
	End Property

	Public Property PaymentTypeDescription() As String
		Get
			PaymentTypeDescription = NullCheckString("PaymentTypeDescription")
		End Get
		Set(ByVal Value As String)
			mobjTable.Rows(mlngCurrentRecord).Item("PaymentTypeDescription") = Value
		End Set
	End Property

	Public Property TransDate() As String
		Get
			TransDate = NullCheckString("TransDate")
		End Get
		Set(ByVal Value As String)
			' An empty string is stored as DBNull, so the getter returns "" again and the column
			' holds no empty-text date.
			If Value = "" Then
				mobjTable.Rows(mlngCurrentRecord).Item("TransDate") = System.DBNull.Value
			Else
				mobjTable.Rows(mlngCurrentRecord).Item("TransDate") = Value
			End If
		End Set
	End Property

	Public Property TransNumber() As String
		Get
			TransNumber = NullCheckString("TransNumber")
		End Get
		Set(ByVal Value As String)
			' Unlike TransDate, an empty string is stored as "" rather than DBNull; both read back
			' as "".
			mobjTable.Rows(mlngCurrentRecord).Item("TransNumber") = Value
		End Set
	End Property

	Public Property TransDescription() As String
		Get
			TransDescription = NullCheckString("TransDescription")
		End Get
		Set(ByVal Value As String)
			mobjTable.Rows(mlngCurrentRecord).Item("TransDescription") = Value
		End Set
	End Property


	Public Property TransAmount() As Decimal
		Get
			' A null amount reads as 0, so a missing amount and a zero amount look the same.
			TransAmount = NullCheckNumber("TransAmount")
		End Get
		Set(ByVal Value As Decimal)
			mobjTable.Rows(mlngCurrentRecord).Item("TransAmount") = Value
		End Set
	End Property

	Public Property ForeignKey() As String
		Get
			ForeignKey = NullCheckString("ForeignKey")
		End Get
		Set(ByVal Value As String)
			mobjTable.Rows(mlngCurrentRecord).Item("ForeignKey") = Value
		End Set
	End Property

    Public Property EditSequence() As String
        Get
            EditSequence = NullCheckString("EditSequence")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("EditSequence") = Value
        End Set
    End Property

    Public Sub Get_By_UpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String)
        ' A new service proxy is created for each call; the returned set replaces mobjDS, so
        ' unsaved edits to the previous set are dropped.
        Dim wsAccount As New com.zensalio.www.Account.Account
        Try
            mobjDS = wsAccount.Get_ByUpdateDateTime(strUpdateDateTime, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ' Appends the method name to Source so the caller can tell which wrapper failed, then
            ' rethrows the same exception.
            ex.Source = ex.Source + " : jalradorAccount.Get_By_UpdateDateTime"
            Throw ex
        End Try
    End Sub

    Public Sub Get_By_EmptyEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String)
        Dim wsAccount As New com.zensalio.www.Account.Account
        Try
            mobjDS = wsAccount.Get_ByEmptyEditSequence(strFromDateTime, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorAccount.Get_By_EmptyEditSequence"
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the service's Boolean result directly and leaves mobjDS and the cursor untouched.
    ''' </summary>
    Public Function ResetEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As Boolean
        Dim wsAccount As New com.zensalio.www.Account.Account
        Try
            ResetEditSequence = wsAccount.ResetEditSequence(strFromDateTime, strWebUserID)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorAccount.Get_By_ResetEditSequence"
            Throw ex
        End Try
    End Function

    Public Sub Get_PaymentTypes()
        Dim wsAccount As New com.zensalio.www.Account.Account
        Try
            ' Payment types go into the same fields as transactions, so the properties then read
            ' that table, and a property whose column it lacks fails.
            mobjDS = wsAccount.Get_PaymentTypes()
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorAccount.Get_PaymentTypes"
            Throw ex
        End Try
    End Sub


    Public Function Save(ByVal strWebUserID As String) As Boolean
        Dim wsAccount As New com.zensalio.www.Account.Account
        Try
            ' Sends the whole mobjDS, including rows added or edited through the properties, and
            ' returns the service's Boolean result.
            Save = wsAccount.Save(mobjDS, strWebUserID)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorAccount.Save"
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Returns "" for DBNull; any other value is converted to String, so a numeric column comes
    ''' back as its text.
    ''' </summary>
    Private Function NullCheckString(ByVal strFieldname As String) As String
        '--------------------------------------------------------------------------------------------
        'Puropse: To take the value in the specified field, and test for DBNull
        'Inputs Parameters: Field to check
        '-------------------------------------------------------------------------
        If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckString = ""
        Else
            NullCheckString = mobjTable.Rows(mlngCurrentRecord).Item(strFieldname)
        End If

        '--------------------------------------------------------------------------------------------

    End Function

    ''' <summary>
    ''' Returns 0 for DBNull and otherwise converts the value to Decimal; callers narrow it to their
    ''' own property type.
    ''' </summary>
    Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
        '--------------------------------------------------------------------------------------------
        'Puropse: To take the value in the specified field, and test for DBNull
        'Inputs Parameters: Field to check
        '-------------------------------------------------------------------------
        If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
            NullCheckNumber = 0
        Else
            NullCheckNumber = mobjTable.Rows(mlngCurrentRecord).Item(strFieldname)
        End If
        '--------------------------------------------------------------------------------------------

    End Function

End Class
