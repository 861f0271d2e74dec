' Exposes a DataTable of pilot records through typed properties that read and write the single row
' chosen by CurrentRecord. A Get_By loader first fetches a DataSet from an instance of the
' external Pilot class and keeps its first table. Only after that can any field property be used,
' and CurrentRecord must lie between 0 and RecordCount - 1. Getters turn DBNull into an empty
' string or zero through NullCheckString and NullCheckNumber, and most setters for date fields
' turn empty text into DBNull. The business-rule properties derive currency flags from stored
' dates, and SaveListELDELIX sends the held DataSet back through the same Pilot class.
Option Explicit On 

Public Class jalrador_Pilot
    ''' <summary>
    ''' Holds the DataSet returned by the latest load. Get_By_ForeignKey_ELDELIX tests it for
    ''' Nothing to decide between replacing it and appending to it, and SaveListELDELIX sends it as
    ''' a whole.
    ''' </summary>
    Private mobjDS As DataSet
    ''' <summary>
    ''' The table that every field property reads and writes. Each loader sets it to table 0 of the
    ''' DataSet it fetched.
    ''' </summary>
    Private mobjTable As DataTable
    ''' <summary>
    ''' Zero-based row index shared by all field properties. Neither the loaders nor AddNew change
    ''' it, so it keeps its old value after a reload.
    ''' </summary>
    Private mlngCurrentRecord As Int32

#Region "Public Properties"
    ''' <summary>
    ''' The setter does no range check. An index at or beyond RecordCount is accepted here and only
    ''' fails later, when a field property indexes Rows and throws.
    ''' </summary>
    Public Property CurrentRecord() As Integer
        Get
            Return mlngCurrentRecord
        End Get
        Set(ByVal Value As Integer)
            mlngCurrentRecord = Value
        End Set
    End Property

    ''' <summary>
    ''' Values start at 1, so a PilotRatingID of 0, which is what that getter returns for a null
    ''' column, matches no member.
    ''' </summary>
    Public Enum enumPilotRating
        eStudent = 1
        ePrivate = 2
        eCommercial = 3
    End Enum

    ''' <summary>
    ''' Throws NullReferenceException before any loader has run, because mobjTable is still Nothing.
    ''' </summary>
    Public ReadOnly Property RecordCount() As Integer
        Get
            Return mobjTable.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other numeric getters, this one casts directly without NullCheckNumber, so a
    ''' DBNull ID throws InvalidCastException instead of reading as 0.
    ''' </summary>
    Public Property ID() As Int64
        Get
            Return CType(mobjTable.Rows(mlngCurrentRecord)("ID"), Int64)
        End Get
        Set(ByVal Value As Int64)
            mobjTable.Rows(mlngCurrentRecord)("ID") = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only. Convert.ToInt64 rounds the Decimal from NullCheckNumber to the nearest whole
    ''' number with halves going to even, so a stored 2.5 reads as 2 and 3.5 reads as 4.
    ''' </summary>
    Public ReadOnly Property InstructorID() As Int64
        Get
            Return Convert.ToInt64(NullCheckNumber("InstructorID"))
        End Get
    End Property

    Public Property PartyID() As Int64
        Get
            Return Convert.ToInt64(NullCheckNumber("PartyID"))
        End Get
        Set(ByVal Value As Int64)
            mobjTable.Rows(mlngCurrentRecord)("PartyID") = Value
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return NullCheckString("FirstName")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("FirstName") = Value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return NullCheckString("LastName")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("LastName") = Value
        End Set
    End Property

    Public Property MiddleInitial() As String
        Get
            Return NullCheckString("MiddleInitial")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("MiddleInitial") = Value
        End Set
    End Property

    ''' <summary>
    ''' Like every Int16 getter in this class, a null column reads as 0, so 0 cannot be told apart
    ''' from a missing value. A stored value above 32767 or below -32768 makes Convert.ToInt16 throw
    ''' OverflowException.
    ''' </summary>
    Public Property PilotRatingID() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("PilotRatingID"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("PilotRatingID") = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the Rating column, not PilotRatingID, and has no setter, so it reflects only what the
    ''' loader returned. Changing PilotRatingID does not update it.
    ''' </summary>
    Public ReadOnly Property PilotRating() As String
        Get
            Return NullCheckString("Rating")
        End Get
    End Property

    Public Property Instructor() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Instructor"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Instructor") = Value
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return NullCheckString("Address1")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Address1") = Value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return NullCheckString("Address2")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Address2") = Value
        End Set
    End Property

    Public Property City() As String
        Get
            Return NullCheckString("City")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("City") = Value
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from the column it maps to, which is State.
    ''' </summary>
    Public Property AddressState() As String
        Get
            Return NullCheckString("State")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("State") = Value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return NullCheckString("Zip")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Zip") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored text when IsDate accepts it and a fixed message otherwise. An empty
    ''' column and unparsable text therefore look the same, and the result must pass IsDate before
    ''' anyone calls CDate on it.
    ''' </summary>
    Public ReadOnly Property LastLoginDate() As String
        Get
            Dim tstrReturnVal As String

            tstrReturnVal = NullCheckString("LastLoginDate")

            If IsDate(tstrReturnVal) = True Then
                Return tstrReturnVal
            Else
                Return "User has never logged in!"
            End If
        End Get
    End Property

    Public Property HomeNumber() As String
        Get
            Return NullCheckString("HomeNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("HomeNumber") = Value
        End Set
    End Property

    Public Property WorkNumber() As String
        Get
            Return NullCheckString("WorkNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("WorkNumber") = Value
        End Set
    End Property

    Public Property CellPagerNumber() As String
        Get
            Return NullCheckString("CellPagerNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CellPagerNumber") = Value
        End Set
    End Property

    Public Property LastMedicalDate() As String
        Get
            Return NullCheckString("LastMedicalDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("LastMedicalDate") = DBNull.Value
            Else
                ' CDate parses the input by the current culture and throws InvalidCastException on
                ' text it cannot read. The format keeps only the date part, with the culture's
                ' separators, and appends the literal text 1:00:00. An input carrying 14:30 is
                ' therefore stored with 1:00:00 instead.
                mobjTable.Rows(mlngCurrentRecord)("LastMedicalDate") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same empty-to-DBNull rule and the fixed 1:00:00 time as LastMedicalDate.
    ''' CurrentBiAnnual later reads this column back and measures months from it.
    ''' </summary>
    Public Property LastBiAnnualDate() As String
        Get
            Return NullCheckString("LastBiAnnualDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("LastBiAnnualDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("LastBiAnnualDate") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Non-empty text is assigned as given, without CDate, so no culture parsing or time rewrite
    ''' happens here. CurrentCustomAnnual later counts this column only when IsDate accepts it.
    ''' </summary>
    Public Property LastCustomAnnualDate() As String
        Get
            Return NullCheckString("LastCustomAnnualDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("LastCustomAnnualDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("LastCustomAnnualDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like LastCustomAnnualDate, text is stored unparsed. CurrentInsurance later reads this value
    ''' and counts days from it.
    ''' </summary>
    Public Property LastInsuranceDate() As String
        Get
            Return NullCheckString("LastInsuranceDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("LastInsuranceDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("LastInsuranceDate") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Current90Day, Current90Night and the IFR counts are stored as Int16, so fractional values in
    ''' the column are rounded to whole numbers when read.
    ''' </summary>
    Public Property Current90Day() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Current90Day"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Current90Day") = Value
        End Set
    End Property

    Public Property Current90Night() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Current90Night"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Current90Night") = Value
        End Set
    End Property

    Public Property CurrentIFRApproaches() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("CurrentIFRApproaches"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("CurrentIFRApproaches") = Value
        End Set
    End Property

    Public Property CurrentIFRHours() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("CurrentIFRHours"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("CurrentIFRHours") = Value
        End Set
    End Property

    Public Property InstrumentRated() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("InstrumentRated"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("InstrumentRated") = Value
        End Set
    End Property

    Public Property CFI() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("CFI"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("CFI") = Value
        End Set
    End Property

    Public Property CFII() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("CFII"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("CFII") = Value
        End Set
    End Property

    Public Property MEI() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("MEI"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("MEI") = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same conversion as LastMedicalDate: empty text becomes DBNull and any other text
    ''' becomes a date string with 1:00:00 appended.
    ''' </summary>
    Public Property DOB() As String
        Get
            Return NullCheckString("DOB")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("DOB") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("DOB") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    Public Property MedicalClass() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("MedicalClass"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("MedicalClass") = Value
        End Set
    End Property

    Public Property SEL() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("SEL"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("SEL") = Value
        End Set
    End Property

    Public Property MEL() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("MEL"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("MEL") = Value
        End Set
    End Property

    Public Property LicenseNumber() As String
        Get
            Return NullCheckString("LicenseNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("LicenseNumber") = Value
        End Set
    End Property

    Public Property CreditCardOnFile() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("CreditCardOnFile"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("CreditCardOnFile") = Value
        End Set
    End Property

    ''' <summary>
    ''' PrivateDate, CommercialDate and ATPDate all follow the LastMedicalDate pattern and append
    ''' 1:00:00 to the parsed date.
    ''' </summary>
    Public Property PrivateDate() As String
        Get
            Return NullCheckString("PrivateDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("PrivateDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("PrivateDate") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    Public Property CommercialDate() As String
        Get
            Return NullCheckString("CommercialDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("CommercialDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("CommercialDate") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    Public Property ATPDate() As String
        Get
            Return NullCheckString("ATPDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("ATPDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("ATPDate") = CDate(Value).ToString("MM/dd/yyyy 1:00:00")
            End If
        End Set
    End Property

    Public Property InstrumentDate() As String
        Get
            Return NullCheckString("InstrumentDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("InstrumentDate") = DBNull.Value
            Else
                ' Uses the same empty-to-DBNull rule, but this format has no time text, so only
                ' the date is stored. SELDate, MELDate, CFIDate, CFIIDate and MEIDate behave the
                ' same way.
                mobjTable.Rows(mlngCurrentRecord)("InstrumentDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property SELDate() As String
        Get
            Return NullCheckString("SELDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("SELDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("SELDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property MELDate() As String
        Get
            Return NullCheckString("MELDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("MELDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("MELDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property CFIDate() As String
        Get
            Return NullCheckString("CFIDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("CFIDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("CFIDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property CFIIDate() As String
        Get
            Return NullCheckString("CFIIDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("CFIIDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("CFIIDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property MEIDate() As String
        Get
            Return NullCheckString("MEIDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("MEIDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("MEIDate") = CDate(Value).ToString("MM/dd/yyyy")
            End If
        End Set
    End Property

    Public Property CreditCardType() As String
        Get
            Return NullCheckString("CreditCardType")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("CreditCardType") = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given and not parsed, so a form such as month/year passes through unchanged.
    ''' </summary>
    Public Property CreditCardExpirationDate() As String
        Get
            Return NullCheckString("CreditCardExpirationDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("CreditCardExpirationDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("CreditCardExpirationDate") = Value
            End If
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return NullCheckString("Notes")
        End Get
        Set(ByVal Value As String)
            ' Removes every single quote before storing, so "it's" is saved as "its". The getter
            ' then returns the stripped text.
            Value = Replace(Value, "'", "")
            mobjTable.Rows(mlngCurrentRecord)("Notes") = Value
        End Set
    End Property

    ''' <summary>
    ''' Like LastCustomAnnualDate, non-empty text is stored unparsed.
    ''' </summary>
    Public Property RotorcraftDate() As String
        Get
            Return NullCheckString("RotorcraftDate")
        End Get
        Set(ByVal Value As String)
            If Value = "" Then
                mobjTable.Rows(mlngCurrentRecord)("RotorcraftDate") = DBNull.Value
            Else
                mobjTable.Rows(mlngCurrentRecord)("RotorcraftDate") = Value
            End If
        End Set
    End Property

    Public Property Locked() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Locked"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Locked") = Value
        End Set
    End Property

    Public Property EmergencyContactName() As String
        Get
            Return NullCheckString("EmergencyContactName")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("EmergencyContactName") = Value
        End Set
    End Property

    Public Property EmergencyContactPhoneNumber() As String
        Get
            Return NullCheckString("EmergencyContactPhoneNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("EmergencyContactPhoneNumber") = Value
        End Set
    End Property

    Public Property SSN() As String
        Get
            Return NullCheckString("SSN")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("SSN") = Value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return NullCheckString("Country")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Country") = Value
        End Set
    End Property

    Public Property Rotorcraft() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Rotorcraft"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Rotorcraft") = Value
        End Set
    End Property

    Public Property PassportNumber() As String
        Get
            Return NullCheckString("PassportNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("PassportNumber") = Value
        End Set
    End Property

    Public Property StateIssuedID() As String
        Get
            Return NullCheckString("StateIssuedID")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("StateIssuedID") = Value
        End Set
    End Property

    Public Property StateIssuedIDNumber() As String
        Get
            Return NullCheckString("StateIssuedIDNumber")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("StateIssuedIDNumber") = Value
        End Set
    End Property

    Public Property PayRate() As String
        Get
            Return NullCheckString("PayRate")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("PayRate") = Value
        End Set
    End Property

    Public Property EmailNotify() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("EmailNotify"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("EmailNotify") = Value
        End Set
    End Property

    Public Property Deleted() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Deleted"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Deleted") = Value
        End Set
    End Property

    Public Property InsertDateTime() As String
        Get
            Return NullCheckString("InsertDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("InsertDateTime") = Value
        End Set
    End Property

    Public Property UpdateDateTime() As String
        Get
            Return NullCheckString("UpdateDateTime")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("UpdateDateTime") = Value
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

    Public Property Pending() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("Pending"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("Pending") = Value
        End Set
    End Property

    ''' <summary>
    ''' Read as Int32, so it overflows only outside the Int32 range, unlike the many Int16 fields.
    ''' </summary>
    Public Property TotalFBOLocationID() As Int32
        Get
            Return Convert.ToInt32(NullCheckNumber("TotalFBOLocationID"))
        End Get
        Set(ByVal Value As Int32)
            mobjTable.Rows(mlngCurrentRecord)("TotalFBOLocationID") = Value
        End Set
    End Property

    Public Property OverrideReadOnly() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("OverrideReadOnly"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("OverrideReadOnly") = Value
        End Set
    End Property

    Public Property EmailNotifyZensaLio() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("EmailNotifyZensaLio"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("EmailNotifyZensaLio") = Value
        End Set
    End Property

    Public Property SyncOutlook() As Int16
        Get
            Return Convert.ToInt16(NullCheckNumber("SyncOutlook"))
        End Get
        Set(ByVal Value As Int16)
            mobjTable.Rows(mlngCurrentRecord)("SyncOutlook") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the Decimal from NullCheckNumber with no narrowing, so fractional amounts survive.
    ''' The Int16 and Int64 getters, by contrast, round them away.
    ''' </summary>
    Public Property Balance() As Decimal
        Get
            Return NullCheckNumber("Balance")
        End Get
        Set(ByVal Value As Decimal)
            mobjTable.Rows(mlngCurrentRecord)("Balance") = Value
        End Set
    End Property

    Public Property Login() As String
        Get
            Return NullCheckString("Login")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Login") = Value
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return NullCheckString("EmailAddress")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("EmailAddress") = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return NullCheckString("Password")
        End Get
        Set(ByVal Value As String)
            mobjTable.Rows(mlngCurrentRecord)("Password") = Value
        End Set
    End Property

    Public Property UserID() As Int64
        Get
            Return Convert.ToInt64(NullCheckNumber("UserID"))
        End Get
        Set(ByVal Value As Int64)
            mobjTable.Rows(mlngCurrentRecord)("UserID") = Value
        End Set
    End Property
#End Region

#Region "Business Rules"
    ''' <summary>
    ''' DateDiff with DateInterval.Month counts calendar-month boundaries crossed, not elapsed whole
    ''' months. A date on the last day of a month, read on the first day of the month 24 months
    ''' later, gives 24 and is still current. Read on the first day of the month after that, it
    ''' gives 25 and returns False. A future date gives a negative count and is treated as current.
    ''' </summary>
    Public ReadOnly Property CurrentBiAnnual() As Boolean
        Get
            Dim tstrReturnVal As String
            Dim y As Long

            tstrReturnVal = NullCheckString("LastBiAnnualDate")

            If IsDate(tstrReturnVal) = True Then

                y = DateDiff(DateInterval.Month, CDate(tstrReturnVal), Now())

                If y > 24 Then
                    Return False
                Else
                    Return True
                End If
            Else
                ' An empty or unparsable LastBiAnnualDate is treated as not current.
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Uses the same month-boundary count as CurrentBiAnnual but with a limit of 12. Reading in the
    ''' twelfth calendar month after the stored month still returns True, and the thirteenth returns
    ''' False. A missing or unparsable date returns False.
    ''' </summary>
    Public ReadOnly Property CurrentCustomAnnual() As Boolean
        Get
            Dim tstrReturnVal As String
            Dim y As Long

            tstrReturnVal = NullCheckString("LastCustomAnnualDate")

            If IsDate(tstrReturnVal) = True Then

                y = DateDiff(DateInterval.Month, CDate(tstrReturnVal), Now())

                If y > 12 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns Int16 rather than Boolean: -1 when current and 0 when lapsed, the numeric values of
    ''' VB True and False. DateDiff by Day counts calendar days, so day 365 after the stored date is
    ''' still current and day 366 is not.
    ''' </summary>
    Public ReadOnly Property CurrentInsurance() As Int16
        Get
            Dim tstrReturnVal As String
            Dim y As Long

            tstrReturnVal = NullCheckString("LastInsuranceDate")

            ' When IsDate rejects the text, no Return statement runs and the getter yields the
            ' Int16 default of 0, the same value as lapsed.
            If (IsDate(tstrReturnVal) = True) Then

                y = DateDiff(DateInterval.Day, CDate(tstrReturnVal), Now())

                If (y > 365) Then
                    Return 0
                Else
                    Return -1
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns True without reading LastMedicalDate or MedicalClass, so it holds for every record
    ''' and needs no loaded table.
    ''' </summary>
    Public ReadOnly Property CurrentMedical() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Main"
    ''' <summary>
    ''' Walks every table and points mobjTable at the one named Pilot. If no table has that name,
    ''' mobjTable keeps its previous value, and mobjDS is left unchanged either way.
    ''' </summary>
    Private Sub AssignTables(ByRef objDS As DataSet)

        Dim objTable As DataTable

        For Each objTable In objDS.Tables

            Select Case objTable.TableName

                Case "Pilot"
                    mobjTable = objDS.Tables("Pilot")

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Appends a row built from the table's schema, so its columns hold their defaults or DBNull
    ''' and read back as empty text or 0. CurrentRecord is not moved, so set it to RecordCount - 1
    ''' before editing the new row. No return value is assigned, so the function returns Nothing.
    ''' </summary>
    Public Function AddNew()

        Dim objRow As DataRow
        'Add a new row to the table and select it
        objRow = mobjTable.NewRow
        mobjTable.Rows.Add(objRow)

    End Function

    ''' <summary>
    ''' Replaces both mobjDS and mobjTable with the fetched result, discarding earlier rows and any
    ''' unsaved edits. CurrentRecord keeps its old value, so reset it if the new result may hold
    ''' fewer rows.
    ''' </summary>
    Private Sub Get_By_UpdateDateTime(ByVal strUpdateDateTime As String, ByVal strWebUserID As String)
        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot

        Try
            mobjDS = tobjPilot.Get_By_UpdateDateTime(strUpdateDateTime, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ' Appends this method's name to the exception's Source and rethrows the same exception
            ' object. Callers can then tell which loader in this class a service or table error
            ' came through. The other methods here tag their errors the same way.
            ex.Source = ex.Source & " : jalradorPilot.Get_By_UpdateDateTime"
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Same replacing load as Get_By_UpdateDateTime, but only the web user ID is passed to the
    ''' service.
    ''' </summary>
    Public Sub Get_By_EmptyEditSequence(ByVal strWebUserID As String)

        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot

        Try
            mobjDS = tobjPilot.Get_By_EmptyEditSequence(strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorPilot.Get_By_EmptyEditSequence"
            Throw ex
        End Try

    End Sub

    Public Sub Get_By_EmptyEditSequence_ELDELIX(ByVal strWebUserID As String)

        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot

        Try
            ' Replaces the held DataSet and first table, as the non-ELDELIX load does.
            mobjDS = tobjPilot.Get_By_EmptyEditSequence_ELDELIX(strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorPilot.Get_By_EmptyEditSequence"
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Also replaces mobjDS and mobjTable in full. Get_By_ForeignKey_ELDELIX, by contrast, appends
    ''' to the held data after its first call.
    ''' </summary>
    Public Sub Get_By_ForeignKey(ByVal strForeignKey As String, ByVal strWebUserID As String)
        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot

        Try
            mobjDS = tobjPilot.Get_By_ForeignKey(strForeignKey, strWebUserID)
            mobjTable = mobjDS.Tables(0)
        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorPilot.Get_By_ForeignKey"
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The first call, made while mobjDS is Nothing, adopts the fetched DataSet as the held one.
    ''' Each later call fetches separately and copies at most one row into the held table, so
    ''' repeated calls build up a list that SaveListELDELIX can send in one batch.
    ''' </summary>
    Public Function Get_By_ForeignKey_ELDELIX(ByVal strForeignKey As String, ByVal strWebUserID As String) As DataSet
        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot
        Dim tobjDS As DataSet

        Try
            If mobjDS Is Nothing Then
                mobjDS = tobjPilot.Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID)
                ' Clearing the first table's constraints lets later calls run ImportRow into it
                ' without the table's unique or key constraints rejecting a row, for example one
                ' whose key repeats.
                mobjDS.Tables(0).Constraints.Clear()
                mobjTable = mobjDS.Tables(0)

                Return mobjDS
            Else
                ' The fresh result is kept apart from mobjDS so that only its first row is merged
                ' in.
                tobjDS = tobjPilot.Get_By_ForeignKey_ELDELIX(strForeignKey, strWebUserID)

                If tobjDS.Tables(0).Rows.Count > 0 Then
                    ' Only Rows(0) is copied and any further fetched rows are dropped. ImportRow
                    ' keeps the row's values and RowState. For example, calls with keys A, B and C
                    ' leave A's full result plus the first row for B and the first row for C in
                    ' mobjDS.
                    mobjDS.Tables(0).ImportRow(tobjDS.Tables(0).Rows(0))
                End If

                ' Returns the fresh DataSet, not the accumulated one. The caller sees only this
                ' key's rows while the held table keeps growing.
                Return tobjDS
            End If
        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorPilot.Get_By_ForeignKey"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends the whole held DataSet to the service when its first table has rows, and skips the
    ''' call when it has none. It returns True on every path that does not throw, so a failure shows
    ''' up only as an exception. That includes the NullReferenceException raised when nothing has
    ''' been loaded.
    ''' </summary>
    Public Function SaveListELDELIX(ByVal strWebUserID As String) As Boolean
        Dim tobjPilot As JALRADOR.com.zensalio.www.Pilot.Pilot = New JALRADOR.com.zensalio.www.Pilot.Pilot

        Try
            If mobjDS.Tables(0).Rows.Count > 0 Then
                tobjPilot.SaveListELDELIX(mobjDS, strWebUserID)
            End If
            Return True
        Catch ex As Exception
            ex.Source = ex.Source & " : jalradorPilot.SaveListELDELIX"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' This is the common read path for the string getters. DBNull becomes the empty string, and
    ''' any other value goes through CType, so a date or number column comes back in VB's text form.
    ''' A column name that is not in the table makes the row indexer throw.
    ''' </summary>
    Private Function NullCheckString(ByVal strFieldname As String) As String
        If mobjTable.Rows(mlngCurrentRecord)(strFieldname) Is System.DBNull.Value Then
            Return ""
        Else
            Return CType(mobjTable.Rows(mlngCurrentRecord)(strFieldname), String)
        End If
    End Function

    ''' <summary>
    ''' DBNull becomes 0. Other values are converted to Decimal: numeric columns always convert, but
    ''' text columns convert only when the text parses as a number and otherwise throw
    ''' InvalidCastException. Callers narrow the Decimal themselves, which is where rounding and
    ''' overflow occur.
    ''' </summary>
    Private Function NullCheckNumber(ByVal strFieldname As String) As Decimal
        If mobjTable.Rows(mlngCurrentRecord)(strFieldname) Is DBNull.Value Then
            Return 0
        Else
            Return CType(mobjTable.Rows(mlngCurrentRecord)(strFieldname), Decimal)
        End If
    End Function

#End Region
End Class
