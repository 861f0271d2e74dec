'*********************************************
'*	Class: JALRADOR.Party
'*	Purpose: to handle the Party objects
'*********************************************
Imports System.Web
Imports System.Web.Mail


''' <summary>
''' Party keeps a DataTable plus a row index, and every column property reads or writes the row at
''' CurrentRecord, so the index must be set before those properties are used.
''' </summary>
Public Class Party

    '--------------------------------------------------------
    'Purpose: Local Variables
    '-------------------------------------------------------
    Private mobjDS As DataSet
    Private mobjTable As DataTable
    ''' <summary>
    ''' Row cursor, 0 by default; it is never checked against RecordCount, so an index at or past
    ''' the row count makes every column property fail on the row lookup.
    ''' </summary>
    Private mlngCurrentRecord As Long
    '-------------------------------------------------------------------------
    Sub New(ByRef objTable As DataTable)
        mobjTable = objTable
    End Sub
    ''' <summary>
    ''' Leaves mobjTable as Nothing, so RecordCount, AddNew and the column properties fail until a
    ''' table has been assigned.
    ''' </summary>
    Sub New()

    End Sub
	'-------------------------------------------------------------------------
	'Party Types
	'-------------------------------------------------------------------------
	Enum enumPartyType As Integer
		''' <summary>
		''' Numbering starts at 1, so a TypeID of 0 matches no member.
		''' </summary>
		ePilot = 1
		ePlane = 2
		eMechanic = 3
		eSystemUser = 4
		eKioskUser = 5
		eFrontDeskUser = 6
	End Enum

	'-------------------------------------------------------------------------
	'Purpose: Set the Table object to the appropriate table from the dataset
	'Inputs Parameters: Dataset Object
	'-------------------------------------------------------------------------
	Private Sub AssignTables(ByRef objDS As DataSet)
		Dim objTable As DataTable
		
		' Only a table named "Party" is taken; if the dataset has none, mobjTable keeps its
		' earlier value.
		For Each objTable In objDS.Tables
			Select Case objTable.TableName
				Case "Party"
					mobjTable = objDS.Tables("Party")
			End Select
		Next

	End Sub

	''' <summary>
	''' Appends a blank row at the end without moving the cursor; with 3 rows the new one is index
	''' 3, so set CurrentRecord = RecordCount - 1 before filling it.
	''' </summary>
	Public Function AddNew()
		Dim objRow As DataRow
		
		objRow = mobjTable.NewRow
		mobjTable.Rows.Add(objRow)
	End Function

#Region " Property Set/Let/Get's "

	Public Property ID() As Long
		Get
			' No DBNull check here, so reading a null ID, such as on a row just added, fails on
			' the conversion to Long.
			ID = mobjTable.Rows(CInt(mlngCurrentRecord)).Item("ID")
		End Get
		Set(ByVal Value As Long)
			mobjTable.Rows(CInt(mlngCurrentRecord)).Item("ID") = Value
		End Set
	End Property

	Public Property TypeID() As Int16
		Get
			TypeID = mobjTable.Rows(CInt(mlngCurrentRecord)).Item("TypeID")
		End Get
		Set(ByVal Value As Int16)
			mobjTable.Rows(CInt(mlngCurrentRecord)).Item("TypeID") = Value
		End Set
	End Property

	Public Property CompanyID() As Integer
		Get
			CompanyID = mobjTable.Rows(CInt(mlngCurrentRecord)).Item("CompanyID")
		End Get
		Set(ByVal Value As Integer)
			mobjTable.Rows(CInt(mlngCurrentRecord)).Item("CompanyID") = Value
		End Set
	End Property

	Public ReadOnly Property RecordCount() As Integer
		Get
			RecordCount = mobjTable.Rows.Count
		End Get
	End Property

	Public Property CurrentRecord() As Integer
		Get
			CurrentRecord = CInt(mlngCurrentRecord)
		End Get
		Set(ByVal Value As Integer)
			mlngCurrentRecord = Value
		End Set
	End Property

#End Region

End Class
