' Order line items are loaded from the Order web service into a DataSet, and each Get_ method
' replaces that set and points mobjTable at its first table. Properties read and write columns of
' the row at CurrentRecord, and their getters map DBNull to "" or 0 through the two private
' NullCheck helpers. AddNew appends a row to that same table, so Save sends new rows with edited
' ones. A Get_ call must come before RecordCount, AddNew, Save or any column property, because
' mobjTable and mobjDS stay Nothing until then. Service failures are rethrown with this class's
' method name appended to Source.
Imports System
Imports System.Web
Imports System.Web.Mail
Imports JALRADOR.com.zensalio.www.Date
Imports JALRADOR.com.zensalio.www.Order

Public Class jalrador_Order
	Private mobjDS As DataSet
	Private mobjTable As DataTable
	''' <summary>
	''' Row cursor, 0 by default; it is neither bounds-checked nor reset when a Get_ method loads a
	''' new set.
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
			' Read without a DBNull check, so a null ID, such as on a row from AddNew, fails on
			' the conversion to Long.
			ID = mobjTable.Rows(mlngCurrentRecord).Item("ID")
		End Get
		Set(ByVal Value As Long)
			mobjTable.Rows(mlngCurrentRecord).Item("ID") = Value
		End Set
    End Property

    Public Property InvoiceNumber() As String
        Get
            InvoiceNumber = NullCheckString("InvoiceNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("InvoiceNumber") = Value
        End Set
    End Property

    Public Property OrderDate() As String
		Get
			OrderDate = NullCheckString("OrderDate")
		End Get
		Set(ByVal Value As String)
			' An empty string is stored as DBNull, so the getter returns "" and the round trip is
			' kept.
			If Value = "" Then
				mobjTable.Rows(mlngCurrentRecord).Item("OrderDate") = System.DBNull.Value
			Else
				mobjTable.Rows(mlngCurrentRecord).Item("OrderDate") = Value
			End If
		End Set
	End Property

	
	''' <summary>
	''' Has no setter, so this column can only hold what the service returned.
	''' </summary>
	Public ReadOnly Property Description() As String
		Get
            Description = NullCheckString("Description")
        End Get
	End Property

	Public Property ItemDescription() As String
		Get
			ItemDescription = NullCheckString("ItemDescription")
		End Get
		Set(ByVal Value As String)
			mobjTable.Rows(mlngCurrentRecord).Item("ItemDescription") = Value
		End Set
	End Property

    Public Property ItemTypeID() As Integer
        Get
            ' Convert.ToInt32 rounds half to even (2.5 gives 2, 3.5 gives 4), and a null reads as
            ' 0.
            ItemTypeID = Convert.ToInt32(NullCheckNumber("ItemTypeID"))
        End Get
        Set(ByVal Value As Integer)
            mobjTable.Rows(mlngCurrentRecord).Item("ItemTypeID") = Value
        End Set
    End Property

    Public Property ItemUnitPrice() As Decimal
		Get
			ItemUnitPrice = NullCheckNumber("ItemUnitPrice")
		End Get
		Set(ByVal Value As Decimal)
			mobjTable.Rows(mlngCurrentRecord).Item("ItemUnitPrice") = Value
		End Set
	End Property

	Public Property ItemNumberOfUnits() As Decimal
		Get
			ItemNumberOfUnits = NullCheckNumber("ItemNumberOfUnits")
		End Get
		Set(ByVal Value As Decimal)
			mobjTable.Rows(mlngCurrentRecord).Item("ItemNumberOfUnits") = Value
		End Set
    End Property

    Public Property ItemTax() As Decimal
        Get
            ItemTax = NullCheckNumber("ItemTax")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord).Item("ItemTax") = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored on its own like ItemUnitPrice, ItemNumberOfUnits and ItemTax; nothing in this class
    ''' works it out from them, so the caller must keep it in step.
    ''' </summary>
    Public Property ItemTotal() As Decimal
        Get
            ItemTotal = NullCheckNumber("ItemTotal")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord).Item("ItemTotal") = Value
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

    Public Property PilotForeignKey() As String
        Get
            PilotForeignKey = NullCheckString("PilotForeignKey")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("PilotForeignKey") = Value
        End Set
    End Property

    Public Property Pending() As Int16
        Get
            ' Convert.ToInt16 throws on values outside -32768 to 32767 and rounds half to even.
            Pending = Convert.ToInt16(NullCheckNumber("Pending"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord).Item("Pending") = Value
        End Set
    End Property

    Public Property InsertDateTime() As String
        Get
            InsertDateTime = NullCheckString("InsertDateTime")
        End Get
        Set(ByVal Value As String)
            ' Unlike OrderDate, an empty string is stored as "" rather than DBNull.
            mobjTable.Rows(mlngCurrentRecord).Item("InsertDateTime") = Value
        End Set
    End Property

    Public Property UpdateDateTime() As String
        Get
            UpdateDateTime = NullCheckString("UpdateDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord).Item("UpdateDateTime") = Value
        End Set
    End Property

    ''' <summary>
    ''' The new row starts with DBNull in its columns, so the NullCheck getters return "" or 0 while
    ''' ID fails. The cursor is not moved; set CurrentRecord = RecordCount - 1 to edit the new row.
    ''' </summary>
    Public Function AddNew()
        Dim objRow As DataRow

        objRow = mobjTable.NewRow
        mobjTable.Rows.Add(objRow)
        If Not mobjDS Is Nothing Then
        End If
    End Function

    Public Sub Get_By_UpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String)
        Dim wsOrder As New com.zensalio.www.Order.Order
        Try
            ' A new proxy is created per call, and the returned set replaces mobjDS, so unsaved
            ' edits to the previous set are lost.
            mobjDS = wsOrder.Get_OrdersByUpdateDateTime(strUpdateDateTime, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ' Appends the method name to Source, then rethrows the same exception.
            ex.Source = ex.Source + " : jalradorOrder.Get_By_UpdateDateTime"
            Throw ex
        End Try
    End Sub

    Public Sub Get_By_EmptyEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String)
        Dim wsOrder As New com.zensalio.www.Order.Order
        Try
            mobjDS = wsOrder.Get_OrdersByEmptyEditSequence(strFromDateTime, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorOrder.Get_By_EmptyEditSequence"
            Throw ex
        End Try
    End Sub

    Public Sub Get_Order_Item_Types(ByVal strWebUserID As String)
        Dim wsOrder As New com.zensalio.www.Order.Order
        Try
            ' Replaces the order set with item types, so a Save after this sends the item-type set
            ' rather than any orders loaded earlier.
            mobjDS = wsOrder.Get_Order_Item_Types(strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorOrder.Get_Order_Item_Types"
            Throw ex
        End Try
    End Sub

    Public Function Save(ByVal strWebUserID As String) As Boolean
        Dim wsOrder As New com.zensalio.www.Order.Order
        Try
            ' Sends the whole mobjDS, including rows from AddNew, and returns the service's
            ' Boolean result.
            Save = wsOrder.Save(mobjDS, strWebUserID)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorOrder.Save"
            Throw ex
        End Try
    End Function

    Public Function ResetEditSequence(ByVal strFromDateTime As String, ByVal strWebUserID As String) As Boolean
        Dim wsOrder As New com.zensalio.www.Order.Order
        Try
            ' Returns the service's result and leaves the loaded set and the cursor unchanged.
            ResetEditSequence = wsOrder.ResetEditSequence(strFromDateTime, strWebUserID)
        Catch ex As Exception
            ex.Source = ex.Source + " : jalradorOrder.ResetEditSequence"
            Throw ex
        End Try
    End Function


    Private Function NullCheckString(ByVal strFieldname As String) As String
		' DBNull becomes ""; any other value is converted to String.
		If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
			NullCheckString = ""
		Else
			NullCheckString = mobjTable.Rows(mlngCurrentRecord).Item(strFieldname)
		End If
	End Function

	Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
		' DBNull becomes 0; any other value is converted to Decimal, and the calling property
		' narrows it.
		If mobjTable.Rows(mlngCurrentRecord).Item(strFieldname) Is System.DBNull.Value Then
			NullCheckNumber = 0
		Else
			NullCheckNumber = mobjTable.Rows(mlngCurrentRecord).Item(strFieldname)
		End If
	End Function

End Class
