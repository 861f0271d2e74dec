Imports JALRADOR

''' <summary>
''' Each public routine moves one kind of record in one direction between the ELDELIX and SP databases.
''' Routines that read ELDELIX link rows clear them once the records have moved, and most also clear
''' them on an exception.
''' </summary>
Public Class dboSync
    ''' <summary>
    ''' Every routine reads the ELDELIX connection string and WebUserID from this object. SaveState
    ''' persists the last-sync dates held on it.
    ''' </summary>
    Private m_objAppSettings As New dbo_AppSettings

    '*================================================================================================
    '* Description : Imports customers from TotalFBO database into the ZensaLio database.
    '* No check will be made to confirm whether the customer exists or not. Any existing customers will
    '* by typed as new records by ZensaLio.  This routine should only be used when first
    '* starting to use ZensaLio and to convert all of the contacts to ZensaLio customers
    '*-----------------------------------------------------------------------------------------------
    '* Date Time     Reason
    '* 07/14/04      Handle exceptions
    '*================================================================================================
    Public Function ImportCustomersFromELDELIXToZensaLioNoCheck(ByVal intLocationID As Integer, Optional ByVal blnDisplayMessage As Boolean = False) As Boolean
        Dim objSPCustomer As New JALRADOR.jalrador_Pilot
        Dim objELDELIXCustomer As New dbo_Pilot
        Dim lngRecordsRetrieved As Integer
        Dim lngRecordsRead As Integer
        Dim lngRecordCount As Integer
        Dim strLastName As String
        Dim strFirstName As String
        Dim blnSavedList As Boolean = True
        Dim blnAddCustomer As Boolean

        Try
            ' Get_By_Range starts at position 1. Each later call uses the previous position plus
            ' the rows just read, so a first range of 100 rows makes the next call start at 101.
            ' The loop ends on the first empty range.
            lngRecordsRetrieved = 1
            'Get first list of customers from TotalFBO database
            objELDELIXCustomer.Get_By_Range(lngRecordsRetrieved, intLocationID, m_objAppSettings.ELDELIXConnectionString)
            lngRecordCount = objELDELIXCustomer.RecordCount

            'Continue loop until entire customer list in TotalFBO database has been read
            Do
                'Get customer list from ZensaLio database.  None are retrieved from ForeignKey field
                'since it is an autoincrement field
                Call objSPCustomer.Get_By_ForeignKey_ELDELIX("-1", m_objAppSettings.WebUserID)

                For lngRecordsRead = 0 To lngRecordCount - 1
                    ' Every row with both names sets blnAddCustomer. So the SPControls settings
                    ' never hold a group back here, and all contact, medical and rating fields are
                    ' copied for each customer.
                    blnAddCustomer = False
                    'Read TotalFBO database for new customers
                    objELDELIXCustomer.CurrentRecord = lngRecordsRead

                    'Only migrate TotalFBO customers that have both a first and last name
                    If objELDELIXCustomer.FirstName = "" Or objELDELIXCustomer.LastName = "" Then
                    Else
                        strLastName = Trim(objELDELIXCustomer.LastName)
                        strFirstName = Trim(objELDELIXCustomer.FirstName)
                        blnAddCustomer = True

                        'Create record for new customer
                        objSPCustomer.AddNew()
                        objSPCustomer.CurrentRecord = objSPCustomer.RecordCount - 1
                        objSPCustomer.LastName = strLastName
                        objSPCustomer.FirstName = strFirstName
                        With objELDELIXCustomer
                            objSPCustomer.MiddleInitial = .MiddleInitial
                            ' Both keys carry the ELDELIX PilotID. The export back to ELDELIX reads
                            ' ForeignKey as that ID.
                            objSPCustomer.ForeignKey = .PilotID
                            objSPCustomer.EditSequence = .PilotID
                            objSPCustomer.TotalFBOLocationID = .HomeLocationID
                            'Check if customers contact info is to be 
                            'controlled outside of ZensaLio
                            If Not m_objAppSettings.SPControlsContactInfo Or blnAddCustomer Then
                                objSPCustomer.Address1 = .MailAddress1
                                objSPCustomer.Address2 = .MailAddress2
                                objSPCustomer.City = .MailCity
                                objSPCustomer.AddressState = .MailState
                                objSPCustomer.Zip = .MailZip
                                objSPCustomer.HomeNumber = .HomeNumber
                                objSPCustomer.WorkNumber = .WorkNumber
                                objSPCustomer.CellPagerNumber = .CellPagerNumber
                                objSPCustomer.EmergencyContactPhoneNumber = .EmergencyContactPhoneNumber
                                objSPCustomer.EmergencyContactName = .EmergencyContactName
                                objSPCustomer.EmailAddress = .EmailAddress
                            End If
                            'Check if ZensaLio controls the customers medical and BFR dates
                            If Not m_objAppSettings.SPControlsMedicalBFRDates Or blnAddCustomer Then
                                objSPCustomer.MedicalClass = .MedicalCertificateClass
                                objSPCustomer.LastMedicalDate = modCommon.CheckDateRange(.MedicalCertificateDate)
                                objSPCustomer.LastBiAnnualDate = modCommon.CheckDateRange(.FlightReviewDate)
                                objSPCustomer.DOB = modCommon.CheckDateRange(.DateOfBirth)
                            End If

                            'Check if license ratings are to be controlled outside of ZensaLio
                            If Not m_objAppSettings.SPControlsLicenseRatings Or blnAddCustomer Then
                                objSPCustomer.LicenseNumber = .CertificateNumber
                                'Set default rating to Student
                                objSPCustomer.PilotRatingID = 0
                                ' The checks run from lowest to highest, so the highest flag set
                                ' wins and only its date is kept. For example, Private and
                                ' Commercial both set gives ID 3, with CommercialDate from
                                ' PilotCertDate and PrivateDate empty. This reverses the mapping
                                ' used when writing back to ELDELIX, so an ID 3 comes back as 3.
                                If .RatingSolo <> 0 Then
                                    objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eStudent
                                    objSPCustomer.PrivateDate = ""
                                    objSPCustomer.CommercialDate = ""
                                    objSPCustomer.ATPDate = ""
                                End If
                                If .RatingPrivate <> 0 Then
                                    objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.ePrivate
                                    objSPCustomer.PrivateDate = modCommon.CheckDateRange(.PilotCertDate)
                                    objSPCustomer.CommercialDate = ""
                                    objSPCustomer.ATPDate = ""
                                End If
                                If .RatingCommercial <> 0 Then
                                    objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eCommercial
                                    objSPCustomer.PrivateDate = ""
                                    objSPCustomer.CommercialDate = modCommon.CheckDateRange(.PilotCertDate)
                                    objSPCustomer.ATPDate = ""
                                End If
                                If .RatingATP <> 0 Then
                                    objSPCustomer.PilotRatingID = 4
                                    objSPCustomer.PrivateDate = ""
                                    objSPCustomer.CommercialDate = ""
                                    objSPCustomer.ATPDate = modCommon.CheckDateRange(.PilotCertDate)
                                End If

                                ' PilotRatingID 0 is never stored. A pilot with no rating flag
                                ' ends as 1, the same as a solo pilot.
                                If objSPCustomer.PilotRatingID = 0 Then
                                    objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eStudent
                                End If
                                objSPCustomer.InstrumentRated = .RatingInstrument
                                objSPCustomer.MEL = .RatingMultiEngine
                                objSPCustomer.CFI = .RatingCFI
                                objSPCustomer.CFII = .RatingCFII
                                objSPCustomer.MEI = .RatingCFIME
                                objSPCustomer.Rotorcraft = .RatingHelicopter
                            End If
                        End With
                        'Set consts initial values
                        With objSPCustomer
                            ' These are the fixed starting values for a new SP customer: not an
                            ' instructor, unlocked, both email notices on, not deleted and not
                            ' pending.
                            .Instructor = 0
                            .Locked = 0
                            .EmailNotify = 1
                            .EmailNotifyZensaLio = 1
                            .OverrideReadOnly = 0
                            .SyncOutlook = 0
                            .Deleted = 0
                            .InsertDateTime = Now
                            .Pending = 0
                        End With

                        objSPCustomer.UpdateDateTime = Now
                    End If
                Next

                'Save all of the new customers from TotalFBO; one range that fails fails the import
                If objSPCustomer.SaveListELDELIX(m_objAppSettings.WebUserID) Then
                Else
                    blnSavedList = False
                End If

                'Get total number of customers to process
                lngRecordsRetrieved = lngRecordsRetrieved + objELDELIXCustomer.RecordCount
                'Generate next range of customers from TotalFBO
                objELDELIXCustomer.Get_By_Range(lngRecordsRetrieved, intLocationID, m_objAppSettings.ELDELIXConnectionString)
                lngRecordCount = objELDELIXCustomer.RecordCount

                ' A fresh object per range means each SaveListELDELIX call holds only the rows added
                ' for that range.
                objSPCustomer = New JALRADOR.jalrador_Pilot
            Loop While lngRecordCount > 0

            ImportCustomersFromELDELIXToZensaLioNoCheck = blnSavedList

        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.ImportCustomerFromELDELIXToZensaLioNoCheck"
            Throw ex
        End Try
    End Function

    '*-----------------------------------------------------------------------------------------------
    '* Description : Imports customers to TotalFBO that were previous imported
    '* from TotalFBO and contacts that were added to TotalFBO that were imported to ZensaLio.
    '*-----------------------------------------------------------------------------------------------
    Public Function ImportCustomersFromZensaLioToELDELIXPartial() As Boolean
        Dim objSPCustomer As New JALRADOR.jalrador_Pilot
        Dim objELDELIXCustomer As New dbo_Pilot
        Dim lngRecordCount As Integer
        Dim lngRecordsRead As Integer
        Dim lngELDELIXCustomerRecordCount As Integer
        Dim blnAddCustomer As Boolean
        Dim blnSavedELDELIXList As Boolean
        Dim strForeignKey As String
        Dim strEditSequence As String
        Dim strLastName As String
        Dim strFirstName As String

        Try
            'Check if customers contact info is to be controlled outside of ZensaLio
            'If it is the only information to move to TotalFBO would be any manually entered
            'customers from ZensaLio and any contact updates made to the customer
            'within ZensaLio.
            If m_objAppSettings.SPControlsContactInfo Then
                'Get all ZensaLio customers whose EditSequence field is empty.  This is 
                'used to store the contact ID in TotalFBO.
                Call objSPCustomer.Get_By_EmptyEditSequence_ELDELIX(m_objAppSettings.WebUserID)

                'Get record count of customers to sort through
                lngRecordCount = objSPCustomer.RecordCount

                For lngRecordsRead = 0 To lngRecordCount - 1
                    blnAddCustomer = False
                    blnSavedELDELIXList = False
                    objSPCustomer.CurrentRecord = lngRecordsRead

                    'Store ForeignKey field value in strForeignKey variable
                    strForeignKey = objSPCustomer.ForeignKey
                    'Store EditSequence field value in strEditSequence variable
                    strEditSequence = objSPCustomer.EditSequence
                    strLastName = objSPCustomer.LastName
                    strFirstName = objSPCustomer.FirstName

                    'Only migrate ZensaLio customers with a contact ID stored in the ForeignKey
                    'field tht have been previously marked for deletion
                    If strForeignKey = "" Or strForeignKey = "0" Then
                    Else
                        'Check to see if the contact, which would be in the ForeignKey field, exists.
                        'If contact has been deleted in TotalFBO no customer record would be returned.
                        lngELDELIXCustomerRecordCount = objELDELIXCustomer.RecordCount
                        ' CInt throws on a non-numeric ForeignKey. The catch then clears the link
                        ' table and rethrows, so no customer in this run is saved.
                        objELDELIXCustomer.Get_By_ID(CInt(strForeignKey), m_objAppSettings.ELDELIXConnectionString)

                        ' A pilot no longer in ELDELIX adds no row, and the customer is passed over.
                        If objELDELIXCustomer.RecordCount > lngELDELIXCustomerRecordCount Then
                            ' The last row is taken as the pilot just fetched. Every edit stays in
                            ' objELDELIXCustomer until the single Save after the loop.
                            objELDELIXCustomer.CurrentRecord = objELDELIXCustomer.RecordCount - 1
                            'If entire contact information is null that means the contact
                            'does not exist.  This means that the customer was added manually
                            'in ZensaLio and thus must be added into TotalFBO
                            If strForeignKey = "" Or CDbl(strForeignKey) = 0 Then
                                blnAddCustomer = True
                                objELDELIXCustomer.AddNew()
                                objELDELIXCustomer.CurrentRecord = objELDELIXCustomer.RecordCount - 1
                                objELDELIXCustomer.PilotID = 0
                                'Set customer name of new customer
                                objELDELIXCustomer.LastName = strLastName
                                objELDELIXCustomer.FirstName = strFirstName
                            Else
                                If m_objAppSettings.SPControlsContactInfo Then
                                    objELDELIXCustomer.LastName = strLastName
                                    objELDELIXCustomer.FirstName = strFirstName
                                End If
                            End If

                            With objSPCustomer
                                'Check if customers contact info is to be controlled outside of ZensaLio
                                If m_objAppSettings.SPControlsContactInfo Or blnAddCustomer Then
                                    objELDELIXCustomer.MiddleInitial = .MiddleInitial
                                    objELDELIXCustomer.MailAddress1 = .Address1
                                    objELDELIXCustomer.MailAddress2 = .Address2
                                    objELDELIXCustomer.MailCity = .City
                                    objELDELIXCustomer.MailState = .AddressState
                                    objELDELIXCustomer.MailZip = .Zip
                                    objELDELIXCustomer.HomeNumber = .HomeNumber
                                    objELDELIXCustomer.WorkNumber = .WorkNumber
                                    objELDELIXCustomer.CellPagerNumber = .CellPagerNumber
                                    objELDELIXCustomer.EmergencyContactPhoneNumber = .EmergencyContactPhoneNumber
                                    objELDELIXCustomer.EmergencyContactName = .EmergencyContactName
                                    objELDELIXCustomer.EmailAddress = .EmailAddress
                                End If
                                'Check if ZensaLio controls the customers medical and BFR dates
                                If m_objAppSettings.SPControlsMedicalBFRDates Or blnAddCustomer Then
                                    objELDELIXCustomer.DateOfBirth = .DOB
                                    objELDELIXCustomer.MedicalCertificateClass = .MedicalClass
                                    objELDELIXCustomer.MedicalCertificateDate = .LastMedicalDate
                                    objELDELIXCustomer.FlightReviewDate = .LastBiAnnualDate
                                End If

                                'Check if license ratings are to be controlled outside of ZensaLio
                                If m_objAppSettings.SPControlsLicenseRatings Or blnAddCustomer Then
                                    objELDELIXCustomer.CertificateNumber = .LicenseNumber
                                    'Set default rating to Student by setting all pilot rating values to 0
                                    If .PilotRatingID = jalrador_Pilot.enumPilotRating.eStudent Then
                                        objELDELIXCustomer.RatingSolo = 1
                                        objELDELIXCustomer.PilotCertDate = ""
                                        objELDELIXCustomer.RatingPrivate = 0
                                        objELDELIXCustomer.RatingCommercial = 0
                                        objELDELIXCustomer.RatingATP = 0
                                    End If
                                    If .PilotRatingID = jalrador_Pilot.enumPilotRating.ePrivate Then
                                        objELDELIXCustomer.RatingSolo = 1
                                        objELDELIXCustomer.RatingPrivate = 1
                                        objELDELIXCustomer.PilotCertDate = .PrivateDate
                                        objELDELIXCustomer.RatingCommercial = 0
                                        objELDELIXCustomer.RatingATP = 0
                                    End If
                                    If .PilotRatingID = jalrador_Pilot.enumPilotRating.eCommercial Then
                                        objELDELIXCustomer.RatingSolo = 1
                                        objELDELIXCustomer.RatingPrivate = 1
                                        objELDELIXCustomer.RatingCommercial = 1
                                        objELDELIXCustomer.PilotCertDate = .CommercialDate
                                        objELDELIXCustomer.RatingATP = 0
                                    End If
                                    If .PilotRatingID = 4 Then
                                        objELDELIXCustomer.RatingSolo = 1
                                        objELDELIXCustomer.RatingPrivate = 1
                                        objELDELIXCustomer.RatingCommercial = 1
                                        objELDELIXCustomer.RatingATP = 1
                                        objELDELIXCustomer.PilotCertDate = .ATPDate
                                    End If
                                    objELDELIXCustomer.RatingInstrument = .InstrumentRated
                                    objELDELIXCustomer.RatingMultiEngine = .MEL
                                    objELDELIXCustomer.RatingCFI = .CFI
                                    objELDELIXCustomer.RatingCFII = .CFII
                                    objELDELIXCustomer.RatingCFIME = .MEI
                                    objELDELIXCustomer.RatingHelicopter = .Rotorcraft
                                End If
                            End With
                        End If
                    End If
                Next
            End If

            'Save all of the changes to individual customers
            If objELDELIXCustomer.RecordCount > 0 Then
                'If Save is successful delete all of the ZensaLio customers
                'from the ZensaLio database
                If objELDELIXCustomer.Save Then
                    If objELDELIXCustomer.DeleteZensaLioLink(m_objAppSettings.ELDELIXConnectionString) Then
                        blnSavedELDELIXList = True
                    End If
                Else
                    blnSavedELDELIXList = False
                End If
            Else
                blnSavedELDELIXList = True
            End If
            ImportCustomersFromZensaLioToELDELIXPartial = blnSavedELDELIXList
        Catch ex As Exception
            ' On an exception the link rows are cleared before rethrowing, so those changes are
            ' not picked up from the link table again.
            objELDELIXCustomer.DeleteZensaLioLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportCustomerFromZensaLioToELDELIXPartial"
            Throw ex
        End Try
    End Function

    '*================================================================================================
    '* Description : Imports only customers from TotalFBO that were added into TotalFBO.
    '*-----------------------------------------------------------------------------------------------
    '* Date Time     Reason
    '* 03/27/04      If customer already exists in ZensaLio database change to an update
    '*               and not an add.
    '* 07/14/04      Handle exceptions since errors in this routine for odd length zipcodes
    '*================================================================================================
    Public Function ImportCustomersFromELDELIXToZensaLioPartial() As Boolean
        Dim objELDELIXCustomer As New dbo_Pilot
        Dim objSPCustomer As New JALRADOR.jalrador_Pilot
        Dim lngRecordCount As Integer
        Dim lngRecordsRead As Integer
        Dim blnAddCustomer As Boolean
        Dim blnSavedSPList As Boolean
        Dim strForeignKey As String
        Dim strLastName As String
        Dim strFirstName As String
        Dim dtsSPCustomer As System.Data.DataSet

        Try
            'If multiple locations are used get all ZensaLio contacts
            Call objELDELIXCustomer.Get_By_ZensaLioLink(m_objAppSettings.ELDELIXConnectionString)

            'Store record count to max number of rotations for import
            lngRecordCount = objELDELIXCustomer.RecordCount

            'Get ZensaLio customers that do not have a defined foreign key, the key is 
            'an auto-increment field.
            Call objSPCustomer.Get_By_ForeignKey_ELDELIX("-1", m_objAppSettings.WebUserID)

            For lngRecordsRead = 0 To lngRecordCount - 1
                objELDELIXCustomer.CurrentRecord = lngRecordsRead

                'Only migrate TotalFBO customers that have both a first and last name
                If objELDELIXCustomer.FirstName = "" Or objELDELIXCustomer.LastName = "" Then
                Else
                    strForeignKey = objELDELIXCustomer.PilotID
                    strLastName = Trim(objELDELIXCustomer.LastName)
                    strFirstName = Trim(objELDELIXCustomer.FirstName)
                    'Check to see if customer has been imported into the ZensaLio database
                    'by comparing the TotalFBO ID to the ZensaLio ForeignKey field value.
                    dtsSPCustomer = objSPCustomer.Get_By_ForeignKey_ELDELIX(strForeignKey, m_objAppSettings.WebUserID)
                    If dtsSPCustomer.Tables(0).Rows.Count > 0 Then
                        blnAddCustomer = False
                        objSPCustomer.CurrentRecord = objSPCustomer.RecordCount - 1
                        ' For an existing customer the name is copied only when ZensaLio does not
                        ' control contact info, as for the other contact fields below.
                        If Not m_objAppSettings.SPControlsContactInfo Then
                            objSPCustomer.LastName = strLastName
                            objSPCustomer.FirstName = strFirstName
                            objSPCustomer.MiddleInitial = objELDELIXCustomer.MiddleInitial
                        End If
                    Else
                        blnAddCustomer = True
                        'Create record for new customer
                        objSPCustomer.AddNew()
                        objSPCustomer.CurrentRecord = objSPCustomer.RecordCount - 1
                        'Set customer name of new customer
                        objSPCustomer.LastName = strLastName
                        objSPCustomer.FirstName = strFirstName
                        objSPCustomer.MiddleInitial = objELDELIXCustomer.MiddleInitial
                    End If

                    With objELDELIXCustomer
                        objSPCustomer.ForeignKey = .PilotID
                        objSPCustomer.EditSequence = .PilotID
                        objSPCustomer.TotalFBOLocationID = .HomeLocationID
                        'Check if customers contact info is to be controlled outside of ZensaLio
                        If Not m_objAppSettings.SPControlsContactInfo Or blnAddCustomer Then
                            objSPCustomer.Address1 = .MailAddress1
                            objSPCustomer.Address2 = .MailAddress2
                            objSPCustomer.City = .MailCity
                            objSPCustomer.AddressState = .MailState
                            objSPCustomer.Zip = .MailZip
                            objSPCustomer.HomeNumber = .HomeNumber
                            objSPCustomer.WorkNumber = .WorkNumber
                            objSPCustomer.CellPagerNumber = .CellPagerNumber
                            objSPCustomer.EmergencyContactPhoneNumber = .EmergencyContactPhoneNumber
                            objSPCustomer.EmergencyContactName = .EmergencyContactName
                            objSPCustomer.EmailAddress = .EmailAddress
                        End If

                        'Check if ZensaLio controls the customers medical and BFR dates
                        If Not m_objAppSettings.SPControlsMedicalBFRDates Or blnAddCustomer Then
                            objSPCustomer.MedicalClass = .MedicalCertificateClass
                            objSPCustomer.LastMedicalDate = .MedicalCertificateDate
                            objSPCustomer.LastBiAnnualDate = .FlightReviewDate
                            objSPCustomer.DOB = .DateOfBirth
                        End If

                        'Check if license ratings are to be controlled outside of ZensaLio
                        If Not m_objAppSettings.SPControlsLicenseRatings Or blnAddCustomer Then
                            objSPCustomer.LicenseNumber = .CertificateNumber
                            'Set default rating to Student
                            If .RatingSolo <> 0 Then
                                objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eStudent
                                objSPCustomer.PrivateDate = ""
                                objSPCustomer.CommercialDate = ""
                                objSPCustomer.ATPDate = ""
                            End If
                            If .RatingPrivate <> 0 Then
                                objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.ePrivate
                                objSPCustomer.PrivateDate = .PilotCertDate
                                objSPCustomer.CommercialDate = ""
                                objSPCustomer.ATPDate = ""
                            End If
                            If .RatingCommercial <> 0 Then
                                objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eCommercial
                                objSPCustomer.PrivateDate = ""
                                objSPCustomer.CommercialDate = .PilotCertDate
                                objSPCustomer.ATPDate = ""
                            End If
                            If .RatingATP <> 0 Then
                                objSPCustomer.PilotRatingID = 4
                                objSPCustomer.PrivateDate = ""
                                objSPCustomer.CommercialDate = ""
                                objSPCustomer.ATPDate = .PilotCertDate
                            End If

                            If objSPCustomer.PilotRatingID = 0 Then
                                objSPCustomer.PilotRatingID = jalrador_Pilot.enumPilotRating.eStudent
                            End If
                            objSPCustomer.InstrumentRated = .RatingInstrument
                            objSPCustomer.MEL = .RatingMultiEngine
                            objSPCustomer.CFI = .RatingCFI
                            objSPCustomer.CFII = .RatingCFII
                            objSPCustomer.MEI = .RatingCFIME
                            objSPCustomer.Rotorcraft = .RatingHelicopter
                        End If
                    End With

                    'Set consts initial values
                    If blnAddCustomer Then
                        With objSPCustomer
                            .Instructor = 0
                            .Locked = 0
                            .EmailNotify = 1
                            .EmailNotifyZensaLio = 1
                            .OverrideReadOnly = 0
                            .SyncOutlook = 0
                            .Deleted = 0
                            .InsertDateTime = Now
                            .Pending = 0
                        End With
                    End If

                    objSPCustomer.UpdateDateTime = Now
                End If
            Next

            'Save all of the new customers from TotalFBO
            If lngRecordCount > 0 Then
                If objSPCustomer.SaveListELDELIX(m_objAppSettings.WebUserID) Then
                    If objELDELIXCustomer.DeleteZensaLioLink(m_objAppSettings.ELDELIXConnectionString) Then
                        blnSavedSPList = True
                    End If
                Else
                    'Save was unsucessful
                    blnSavedSPList = False
                End If
            Else
                'No record were retrieved
                blnSavedSPList = True
            End If
            ImportCustomersFromELDELIXToZensaLioPartial = blnSavedSPList
        Catch ex As Exception
            ' On an exception the link rows are cleared even though nothing was saved. An
            ' exception thrown by this call replaces the one being handled.
            objELDELIXCustomer.DeleteZensaLioLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportCustomersFromELDELIXToZensaLioPartial"
            Throw ex
        End Try
    End Function

    '*================================================================================================
    '* Description : Check ZensaLio database for duplicates and return
    '* dataset with the canceled contact actions for deletion.
    '*================================================================================================
    Private Function CheckForDuplicateCustomers(ByRef objSPCustomer As JALRADOR.jalrador_Pilot) As Boolean
        Dim intLoop As Short
        Dim blnIsDuplicate As Boolean = False
        Dim strSPLastName As String
        Dim strSPFirstName As String

        Try
            If objSPCustomer.RecordCount > 0 Then
                objSPCustomer.CurrentRecord = 1
                ' The key is the first 25 characters, trimmed and lower-cased, so " Smith" and
                ' "SMITH" match. Names that differ only after the 25th character also match.
                strSPLastName = LCase(Trim(Left(objSPCustomer.LastName, 25)))
                strSPFirstName = LCase(Trim(Left(objSPCustomer.FirstName, 25)))

                For intLoop = 2 To objSPCustomer.RecordCount
                    objSPCustomer.CurrentRecord = intLoop
                    If strSPLastName = LCase(Trim(Left(objSPCustomer.LastName, 25))) And strSPFirstName = LCase(Trim(Left(objSPCustomer.FirstName, 25))) Then
                        blnIsDuplicate = True
                    End If
                    strSPLastName = LCase(Trim(Left(objSPCustomer.LastName, 25)))
                    strSPFirstName = LCase(Trim(Left(objSPCustomer.FirstName, 25)))
                Next
            End If
            CheckForDuplicateCustomers = blnIsDuplicate

        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.CheckForDuplicateCustomers"
            Throw ex
        End Try
    End Function

    '*=================================================================================================
    '* Description : Imports aircraft from TotalFBO and inserts them into
    '* the ZensaLio JALRADORPlane table. Records are not updated since
    '* all aircraft information is controlled by TotalFBO
    '*-------------------------------------------------------------------------------------------------
    '* Date Time     Reason
    '* 03/10/04      Only import aircraft to the associated location.  If LocationID = 0
    '*               then import all the aircraft
    '* 03/25/04      When importing to the ZensaLio database, set PlaneLocationID
    '*               field to the TotalFBO aircraft LocationID
    '* 04/02/04      Check if aircraft is marked as sold in TotalFBO
    '*=================================================================================================
    Public Function ImportAircraftFromELDELIXToZensaLio(ByVal lngLocationID As Integer) As Boolean
        Dim objSPPlane As New JALRADOR.jalrador_Plane
        Dim objELDELIXPlane As New dbo_Plane
        Dim lngELDELIXAircraftRecordCount As Integer
        Dim blnSavedList As Boolean
        Dim strForeignKey As String
        Dim i As Integer

        Try
            'Get list of aircraft currently in the ZensaLio database
            Call objSPPlane.Get_By_ForeignKey_ELDELIX("-1", m_objAppSettings.WebUserID)

            'Get listing of aircraft from Totalfbo database
            If lngLocationID = 0 Then
                Call objELDELIXPlane.Get_All(m_objAppSettings.ELDELIXConnectionString)
            Else
                Call objELDELIXPlane.Get_By_LocationID(lngLocationID, m_objAppSettings.ELDELIXConnectionString)
            End If
            lngELDELIXAircraftRecordCount = objELDELIXPlane.RecordCount

            For i = 0 To lngELDELIXAircraftRecordCount - 1
                objELDELIXPlane.CurrentRecord = i
                ' Every ELDELIX plane with a tail number becomes a new SP row, with no lookup for an
                ' existing one. Planes with an empty AircraftNumber are left out.
                If objELDELIXPlane.AircraftNumber <> "" Then
                    strForeignKey = objELDELIXPlane.AircraftNumber
                    'Create new record and add TotalFBO aircraft values to 
                    'the ZensaLio database
                    objSPPlane.AddNew()
                    objSPPlane.CurrentRecord = objSPPlane.RecordCount - 1
                    objSPPlane.TailNumber = strForeignKey
                    With objELDELIXPlane
                        objSPPlane.Make = .AircraftMake
                        objSPPlane.Model = .AircraftModel
                        objSPPlane.AircraftIdentifier = .AircraftType
                        ' A value that fails these conversions throws before SaveList. Nothing
                        ' from this run is then saved, and the link rows stay.
                        objSPPlane.Rate = CType(.RentalListPrice, Decimal)
                        objSPPlane.BlockRate = CType(.RentalPrice1, Decimal)
                        objSPPlane.UsefulLoad = CStr(.UseFulLoad)
                        objSPPlane.BasicEmptyWeight = CStr(.EmptyWeight)
                        objSPPlane.Moment = CStr(.LongMoment)
                        objSPPlane.CurrentHobbs = CDec(.HobbsTime)
                        objSPPlane.Tach1 = CType(.Tach1, Decimal)
                        objSPPlane.ForeignKey = .AircraftID
                        objSPPlane.EditSequence = .AircraftID
                        objSPPlane.LocationID = .LocationID
                        objSPPlane.Deleted = 0
                    End With
                End If
            Next

            'Save list is successfull clear TotalFBO migrated records
            If objSPPlane.SaveList(m_objAppSettings.WebUserID) Then
                If objELDELIXPlane.DeleteZensaLioAircraftLink(m_objAppSettings.ELDELIXConnectionString) Then
                    blnSavedList = True
                End If
            Else
                'Save was unsucessful
                blnSavedList = False
            End If

            ImportAircraftFromELDELIXToZensaLio = blnSavedList

        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.ImportAircraftFromELDELIXToZensaLio"
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Imports only the aircraft in the ELDELIX aircraft link rows. It updates the SP plane whose
    ''' ForeignKey matches the ELDELIX AircraftID, or adds one if there is none. ForeignKey always
    ''' holds AircraftID, never the tail number.
    ''' </summary>
    Public Function ImportAircraftFromELDELIXToZensaLioPartial() As Boolean
        Dim objSPPlane As New jalrador_Plane
        Dim objELDELIXPlane As New dbo_Plane
        Dim lngELDELIXAircraftRecordCount As Integer
        Dim blnAddAircraft As Boolean
        Dim blnSavedList As Boolean
        Dim strForeignKey As String
        Dim strAircraftNumber As String
        Dim i As Integer
        Dim dtsSPAircraft As System.Data.DataSet

        Try
            'Get listing of aircraft from Totalfbo database
            Call objELDELIXPlane.Get_By_ZensaLioAircraftLink(m_objAppSettings.ELDELIXConnectionString)
            lngELDELIXAircraftRecordCount = objELDELIXPlane.RecordCount

            For i = 0 To lngELDELIXAircraftRecordCount - 1
                objELDELIXPlane.CurrentRecord = i
                If objELDELIXPlane.AircraftNumber <> "" Then
                    strForeignKey = objELDELIXPlane.AircraftID
                    strAircraftNumber = objELDELIXPlane.AircraftNumber
                    'Check if aircraft already exists in the ZensaLio database
                    dtsSPAircraft = objSPPlane.Get_By_ForeignKey_ELDELIX(strForeignKey, m_objAppSettings.WebUserID)
                    If dtsSPAircraft.Tables(0).Rows.Count() > 0 Then
                        blnAddAircraft = False
                        objSPPlane.CurrentRecord = objSPPlane.RecordCount - 1
                    Else
                        blnAddAircraft = True
                        'Create new record and add TotalFBO aircraft values to 
                        'the ZensaLio database
                        objSPPlane.AddNew()
                        objSPPlane.CurrentRecord = objSPPlane.RecordCount - 1
                        ' Deleted is set only on new rows, so an SP plane already marked deleted
                        ' stays deleted when ELDELIX updates it.
                        objSPPlane.Deleted = 0
                    End If
                    With objELDELIXPlane
                        objSPPlane.TailNumber = strAircraftNumber
                        objSPPlane.Make = .AircraftMake
                        objSPPlane.Model = .AircraftModel
                        objSPPlane.AircraftIdentifier = .AircraftType
                        objSPPlane.Rate = CType(.RentalListPrice, Decimal)
                        objSPPlane.BlockRate = CType(.RentalPrice1, Decimal)
                        objSPPlane.UsefulLoad = CStr(.UseFulLoad)
                        objSPPlane.BasicEmptyWeight = CStr(.EmptyWeight)
                        objSPPlane.Moment = CStr(.LongMoment)
                        objSPPlane.CurrentHobbs = CDec(.HobbsTime)
                        objSPPlane.Tach1 = CType(.Tach1, Decimal)
                        objSPPlane.ForeignKey = .AircraftID
                        objSPPlane.EditSequence = .AircraftID
                        objSPPlane.LocationID = .LocationID
                    End With
                End If
            Next

            'Save list is successfull clear TotalFBO migrated records
            If lngELDELIXAircraftRecordCount > 0 Then
                If objSPPlane.SaveList(m_objAppSettings.WebUserID) Then
                    If objELDELIXPlane.DeleteZensaLioAircraftLink(m_objAppSettings.ELDELIXConnectionString) Then
                        blnSavedList = True
                    End If
                Else
                    'Save was unsucessful

                    blnSavedList = False
                    MsgBox("There was an error, please try operation again.", MsgBoxStyle.OkOnly, "Import to ZensaLio")
                End If
            Else
                'Delete all of the ZensaLio aircraft in the database regardless
                'of whether or not they come from TotalFBO
                If objELDELIXPlane.DeleteZensaLioAircraftLink(m_objAppSettings.ELDELIXConnectionString) Then
                    blnSavedList = True
                End If
            End If
            ImportAircraftFromELDELIXToZensaLioPartial = blnSavedList
        Catch ex As Exception
            ' This catch leaves the link rows in place, so an exception lets the next run read
            ' them again.
            ex.Source = ex.Source & " :modSync.ImportAircraftFromELDELIXToZensaLioPartial"
            Throw ex
        End Try
    End Function

    '*=================================================================================================
    '* Description : Exports aircraft current hobbs and tach times from ZensaLio to TotalFBO
    '*-------------------------------------------------------------------------------------------------
    '* Date Time     Reason
    '* 05/25/05      Add Tach1 and 2 times
    '*=================================================================================================
    Public Function ImportAircraftMaintTimesFromZensaLioToELDELIX() As Boolean
        Dim objSPPlane As New JALRADOR.jalrador_Plane
        Dim objELDELIXPlaneFlightLog As New dbo_Plane
        Dim lngLoop As Integer
        Dim dtsFlightLogRecord As System.Data.DataSet
        Dim blnSavedList As Boolean
        Dim strForeignKey As String

        Try
            blnSavedList = True
            ' The sync date is written before any time is read, so it records the attempt even
            ' when the export below fails or throws.
            m_objAppSettings.LastAircraftMaintSyncTime = Now.ToString("MM/dd/yyyy")
            m_objAppSettings.SaveState()

            ''Get all aircraft maint times from the ZensaLio database that have been edited
            Call objSPPlane.Get_By_EmptyEditSequenceAndUserID(m_objAppSettings.WebUserID)

            lngLoop = 0
            Do While lngLoop < objSPPlane.RecordCount
                objSPPlane.CurrentRecord = lngLoop
                strForeignKey = objSPPlane.ForeignKey
                ' SP planes with no ForeignKey were never linked to ELDELIX and have nothing to
                ' update.
                If strForeignKey <> "" Then
                    ' CInt throws on a non-numeric ForeignKey, which ends the run before any time
                    ' is saved.
                    dtsFlightLogRecord = objELDELIXPlaneFlightLog.Get_By_ID(CInt(strForeignKey), m_objAppSettings.ELDELIXConnectionString)
                    ' When ELDELIX has no plane with that ID, the SP times for it are dropped. Only
                    ' Hobbs, Tach1 and Tach2 are written back.
                    If dtsFlightLogRecord.Tables(0).Rows.Count > 0 Then
                        objELDELIXPlaneFlightLog.CurrentRecord = objELDELIXPlaneFlightLog.RecordCount - 1
                        objELDELIXPlaneFlightLog.HobbsTime = CType(objSPPlane.CurrentHobbs, Decimal)
                        objELDELIXPlaneFlightLog.Tach1 = CType(objSPPlane.Tach1, Decimal)
                        objELDELIXPlaneFlightLog.Tach2 = CType(objSPPlane.Tach2, Decimal)
                    End If
                End If
                lngLoop = lngLoop + 1
            Loop

            'Save list is successfull clear TotalFBO migrated records
            If objELDELIXPlaneFlightLog.RecordCount > 0 Then
                If objELDELIXPlaneFlightLog.SaveMaintTimes Then

                Else
                    'Save was unsucessful
                    blnSavedList = False
                End If
            End If
            ImportAircraftMaintTimesFromZensaLioToELDELIX = blnSavedList
        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.ImportAircraftMaintTimesFromZensaLioToELDELIX"
            Throw ex
        End Try
    End Function

    Public Function ImportPilotCheckOutsFromELDELIXToZensaLio(ByVal lngLocationID As Long) As Boolean
        Dim objELDELIXPlane As New dbo_Plane
        Dim objSPPlane As New jalrador_Plane
        Dim dtsPilotCheckOuts As New DataSet

        Try
            ' This is a full import of every check-out for the location. Nothing is read from or
            ' cleared in the link table.
            dtsPilotCheckOuts = objELDELIXPlane.Get_PilotCheckOuts_All(lngLocationID, m_objAppSettings.ELDELIXConnectionString)
            ImportPilotCheckOutsFromELDELIXToZensaLio = objSPPlane.SaveCheckOutsBatchByForeignKeyELDELIX(dtsPilotCheckOuts, m_objAppSettings.WebUserID)
        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.ImportPilotCheckOutsFromELDELIXToZensaLio"
            Throw ex
        End Try
    End Function

    Public Function ImportPilotCheckOutsFromELDELIXToZensaLioPartial() As Boolean
        Dim blnSyncBatched As Boolean
        Dim objELDELIXPlane As New dbo_Plane
        Dim objSPPlane As New jalrador_Plane
        Dim dtsPilotCheckOuts As New DataSet

        Try
            dtsPilotCheckOuts = objELDELIXPlane.Get_PilotCheckOuts_By_ZensaLioPilotAAFLink(m_objAppSettings.ELDELIXConnectionString)
            blnSyncBatched = objSPPlane.SaveCheckOutsBatchByForeignKeyELDELIX(dtsPilotCheckOuts, m_objAppSettings.WebUserID)
            ' This runs whether the batch returned True or False, so check-outs that failed to
            ' save are not read from the link table again.
            objELDELIXPlane.DeleteZensaLioPilotAAFLink(m_objAppSettings.ELDELIXConnectionString)
            ImportPilotCheckOutsFromELDELIXToZensaLioPartial = blnSyncBatched
        Catch ex As Exception
            objELDELIXPlane.DeleteZensaLioPilotAAFLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportPilotCheckOutsFromELDELIXToZensaLioPartial"
            Throw ex
        End Try
    End Function

    '*=================================================================================================
    '* Description : Exports schedule events marked for synchronization from the ZensaLio
    '* database to the TotalFBO dispatch table and stores the resulting dispatch IDs
    '* in ZensaLio.
    '*=================================================================================================
    Public Function ImportDispatchFromZensaLioToTotalFBO() As Boolean
        Dim objSPSchedule As New JALRADOR.jalrador_Schedule
        Dim objELDELIXDispatch As New dbo_Disp
        Dim blnSavedList As Boolean
        Dim lngLoop As Integer
        Dim lngLoop2 As Integer
        Dim lngDayCount As Integer
        Dim strStartDate As String
        Dim strEndDate As String
        Dim strForeignKey As String

        Try
            blnSavedList = True
            'Get TotalFBO range for integration into the ZensaLio database
            If m_objAppSettings.LastDispatchSyncTime = "" Then
                m_objAppSettings.LastDispatchSyncTime = Now.ToString("MM/dd/yyyy")
            End If

            ''Get the number of days difference between last schedule synchronization
            ''and today, if greater than 10 then lngDayCount is set to 10, otherwise it
            ''set to the difference.
            If DateDiff("d", CDate(m_objAppSettings.LastDispatchSyncTime).ToString("MM/dd/yyyy"), Now.ToString("MM/dd/yyyy")) > m_objAppSettings.DispatchSyncDays Then
                lngDayCount = CInt(DateDiff("d", CDate(m_objAppSettings.LastDispatchSyncTime).ToString("MM/dd/yyyy"), Now.ToString("MM/dd/yyyy")))
            Else
                lngDayCount = m_objAppSettings.DispatchSyncDays - 1
            End If

            'Get the date from where to start the next sychronization period by comparing
            'the last sync date to the current date, if the last sync date is greater
            'than the current date use 00:00:10 time for success
            If CDate(m_objAppSettings.LastDispatchSyncTime).Date > Now.Date Then
                strStartDate = Now.ToString("MM/dd/yyyy") & " 00:00:10"
            Else
                strStartDate = CDate(m_objAppSettings.LastDispatchSyncTime).ToString("MM/dd/yyyy") & " 00:01:00"
            End If
            strEndDate = DateAdd("d", lngDayCount, CDate(strStartDate)).ToString("MM/dd/yyyy") & " 23:59:00"

            'Record the date range of the synchronization period by setting it 
            'to the last database migration table
            m_objAppSettings.LastDispatchSyncTime = strEndDate
            m_objAppSettings.SaveState()

            'Get all schedule events marked for synchronization from the ZensaLio database
            Call objSPSchedule.Get_ForTotalFBODispatch(strStartDate, strEndDate, m_objAppSettings.WebUserID)

            lngLoop = 0

            Do While lngLoop < objSPSchedule.RecordCount
                objSPSchedule.CurrentRecord = lngLoop

                If objSPSchedule.PilotID = "" Or objSPSchedule.PlaneID = "" Or (objSPSchedule.Deleted = 1 And objSPSchedule.ForeignKey = "") Then
                    ' A deleted event that never had a dispatch has nothing to sync either. lngLoop
                    ' is not advanced here. After the save, rows whose RowState is Deleted are
                    ' skipped when DispIDs are copied back.
                    objSPSchedule.RemoveRow()
                Else
                    'Add ZensaLio Events
                    If objSPSchedule.Deleted = 1 Then
                        strForeignKey = objSPSchedule.ForeignKey
                        If strForeignKey <> "" Then
                            objELDELIXDispatch.Delete(CLng(strForeignKey), m_objAppSettings.ELDELIXConnectionString)
                            ' A placeholder row carrying the old DispID keeps one dispatch row per
                            ' schedule row. The pairing after the save then hands this event its
                            ' own key back, and later events are not shifted onto the wrong
                            ' dispatch.
                            objELDELIXDispatch.AddNew()
                            objELDELIXDispatch.CurrentRecord = objELDELIXDispatch.RecordCount - 1
                            objELDELIXDispatch.DispID = objSPSchedule.ForeignKey
                        End If
                    Else
                        strForeignKey = objSPSchedule.ForeignKey
                        If strForeignKey <> "" Then
                            objELDELIXDispatch.Get_By_ID(CInt(strForeignKey), m_objAppSettings.ELDELIXConnectionString)
                        End If
                        If strForeignKey = "" Or objELDELIXDispatch.RecordCount = 0 Then
                            objELDELIXDispatch.AddNew()
                            objELDELIXDispatch.CurrentRecord = objELDELIXDispatch.RecordCount - 1
                            ' DispID 0 marks a new dispatch. The ID read back after Save is stored
                            ' as the event's ForeignKey and EditSequence.
                            objELDELIXDispatch.DispID = 0
                        Else
                            objELDELIXDispatch.CurrentRecord = objELDELIXDispatch.RecordCount - 1
                            ' A dispatch no longer in ELDELIX comes back as a row with DispID -1,
                            ' which is added anew.
                            If objELDELIXDispatch.DispID = -1 Then objELDELIXDispatch.DispID = 0
                        End If
                        With objSPSchedule
                            ' CInt throws on a plane ID that is non-numeric.
                            objELDELIXDispatch.AircraftID = CInt(.PlaneID)
                            objELDELIXDispatch.PilotID = CInt(.PilotID)
                            ' The pilot is recorded as both pilot and customer of the dispatch.
                            objELDELIXDispatch.CustomerID = CInt(.PilotID)
                            objELDELIXDispatch.InstructorID = CInt(.InstructorID)
                            objELDELIXDispatch.LocationID = CInt(.PilotLocationID)
                            objELDELIXDispatch.DepartDate = .StartDate
                            objELDELIXDispatch.DepartTime = .StartDateTime
                            objELDELIXDispatch.DispatchType = 0
                            objELDELIXDispatch.ExpectedFlightHours = .EstDuration
                            objELDELIXDispatch.ExpectedReturnDate = .EndDate
                            objELDELIXDispatch.ExpectedReturnTime = .EndDateTime
                            objELDELIXDispatch.Notes = .Notes
                            objELDELIXDispatch.Pending = 1
                            ' ForeignKey2 holds the reservation ID written by
                            ' ImportScheduleFromZensaLioToTotalFBO. An event without one
                            ' leaves ReservationID unset.
                            If IsNumeric(.ForeignKey2) Then
                                objELDELIXDispatch.ReservationID = CLng(.ForeignKey2)
                            End If
                        End With
                    End If
                    lngLoop = lngLoop + 1
                End If
            Loop

            ' With no dispatch rows, nothing is saved on either side and the result is True.
            If objELDELIXDispatch.RecordCount > 0 Then
                If objELDELIXDispatch.Save Then
                    ' Schedule rows and saved dispatch rows are paired by position. lngLoop2 moves
                    ' on only for schedule rows whose RowState is not Deleted. This works only
                    ' while every kept schedule row has left exactly one row in objELDELIXDispatch,
                    ' in the same order. That is why the deleted-event branch still adds a row.
                    lngLoop2 = 0
                    For lngLoop = 0 To objSPSchedule.RecordCount - 1
                        objSPSchedule.CurrentRecord = lngLoop
                        If objSPSchedule.RowState() <> DataRowState.Deleted Then
                            objELDELIXDispatch.CurrentRecord = lngLoop2

                            objSPSchedule.ForeignKey = objELDELIXDispatch.DispID
                            objSPSchedule.EditSequence = objELDELIXDispatch.DispID
                            lngLoop2 = lngLoop2 + 1
                        End If
                    Next lngLoop

                    'Save list is successfull clear TotalFBO migrated records
                    blnSavedList = objSPSchedule.SaveForTotalFBO(m_objAppSettings.WebUserID)
                Else
                    'Save was unsucessful
                    blnSavedList = False
                End If
            End If
            ImportDispatchFromZensaLioToTotalFBO = blnSavedList
        Catch ex As Exception
            ex.Source = ex.Source & " :modSync.ImportDispatchFromZensaLioToTotalFBO"
            Throw ex
        End Try
    End Function

    '*=================================================================================================
    '* Description : Marks schedule events as confirmed in the ZensaLio database for
    '* the dispatch records that have been confirmed in TotalFBO.
    '*=================================================================================================
    Public Function ImportDispatchFromTotalFBOToZensaLio() As Boolean
        Dim objSPSchedule As New jalrador_Schedule
        Dim objELDELIXDispatch As New dbo_Disp
        Dim blnSavedList As Boolean
        Dim dtsSPSchedule As System.Data.DataSet

        Try
            'Get all Dispatch records that have been confirmed in TotalFBO
            dtsSPSchedule = objELDELIXDispatch.Get_By_ZensaLioDispLink(m_objAppSettings.ELDELIXConnectionString)

            'Save list is successfull clear TotalFBO migrated records
            blnSavedList = objSPSchedule.SaveSetConfirmedForTotalFBO(dtsSPSchedule, m_objAppSettings.WebUserID)

            ' This is cleared whatever SaveSetConfirmedForTotalFBO returned, so a failed
            ' confirmation is not read from the link table again.
            objELDELIXDispatch.DeleteZensaLioDispLink(m_objAppSettings.ELDELIXConnectionString)
            ImportDispatchFromTotalFBOToZensaLio = blnSavedList
        Catch ex As Exception
            objELDELIXDispatch.DeleteZensaLioDispLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportDispatchFromTotalFBOToZensaLio"
            Throw ex
        End Try
    End Function

    '*=================================================================================================
    '* Description : Imports reservations from the ZensaLio database that have been marked for
    '* transfer to the TotalFBO database. This routine will check for reservations that have been
    '* deleted from the ZensaLio calendar, Additions to the ZensaLio calendar
    '* and updates to existing reservations.
    '*-------------------------------------------------------------------------------------------------
    '* Date Time     Reason
    '* 12/08/05      Synchronize for both scheduletypeID 1 and 3 (instructors with aircraft
    '*               and basic reservations)
    '*=================================================================================================
    Public Function ImportScheduleFromZensaLioToTotalFBO() As Boolean
        Dim blnSuccessFlag As Boolean
        Dim objSPReservation As New JALRADOR.jalrador_Schedule
        Dim objELDELIXReservation As New dbo_RsvResv
        Dim lngSchedCount As Long
        Dim strStartDate As String
        Dim strEndDate As String
        Dim strForeignSchedKey As String

        Try
            blnSuccessFlag = True

            'Put in continue, this way new cancelations that have not been
            'migrated to the TotalFBO database are brought over with the migration routine below
            blnSuccessFlag = ImportScheduleFromTotalFBOToZensaLio()

            'Get TotalFBO range for integration into the ZensaLio database
            If m_objAppSettings.LastScheduleSyncTime = "" Then
                ' Short Date uses the system date format, which CDate below parses with the same
                ' settings. The other routines store MM/dd/yyyy.
                m_objAppSettings.LastScheduleSyncTime = Format(Now, "Short Date")
            End If

            Dim lngDayCount As Integer

            ''Get the number of days difference between last schedule synchronization
            ''and today, if greater than 10 then lngDayCount is set to 10, otherwise it
            ''set to the difference.
            If DateDiff("d", CDate(m_objAppSettings.LastScheduleSyncTime).ToString("MM/dd/yyyy"), Now.ToString("MM/dd/yyyy")) > m_objAppSettings.ScheduleSyncDays Then
                lngDayCount = CInt(DateDiff("d", CDate(m_objAppSettings.LastScheduleSyncTime).ToString("MM/dd/yyyy"), Now.ToString("MM/dd/yyyy")))
            Else
                lngDayCount = m_objAppSettings.ScheduleSyncDays - 1
            End If

            'Get the date from where to start the next sychronization period by comparing
            'the last sync date to the current date, if the last sync date is greater
            'than the current date use the current date
            If CDate(m_objAppSettings.LastScheduleSyncTime).Date > Now.Date Then
                strStartDate = Now.ToString("MM/dd/yyyy") & " 00:01:00"
            Else
                strStartDate = CDate(m_objAppSettings.LastScheduleSyncTime).ToString("MM/dd/yyyy") & " 00:01:00"
            End If

            'Get last day of the synchronization period
            strEndDate = DateAdd("d", lngDayCount, CDate(strStartDate).ToString("MM/dd/yyyy")).ToString("MM/dd/yyyy") & " 23:59:00"

            'Record the date range of the synchronization period by setting it 
            'to the last database migration table
            m_objAppSettings.LastScheduleSyncTime = strEndDate
            m_objAppSettings.SaveState()

            'Get all schedule events marked for synchronization from the ZensaLio database
            Call objSPReservation.Get_ForTotalFBOSchedule(strStartDate, strEndDate, m_objAppSettings.WebUserID)
            lngSchedCount = objSPReservation.RecordCount

            Dim lngLoop As Short

            ' lngLoop is a Short, so more than 32,767 events raises an OverflowException.
            For lngLoop = 0 To lngSchedCount - 1

                objSPReservation.CurrentRecord = lngLoop

                'Add ZensaLio Events
                If objSPReservation.Deleted = 1 Then
                    strForeignSchedKey = objSPReservation.ForeignKey2
                    If strForeignSchedKey <> "" Then
                        objELDELIXReservation.Delete(CLng(strForeignSchedKey), m_objAppSettings.ELDELIXConnectionString)
                    End If
                    ' A placeholder holding the old RsvResvID, or 0, keeps the reservation list
                    ' index-aligned with the schedule list for the key copy after the save. With
                    ' no reserved object, Save passes it over.
                    objELDELIXReservation.AddNew()
                    objELDELIXReservation.CurrentRecord = objELDELIXReservation.RecordCount - 1
                    objELDELIXReservation.RsvResvID = Val(strForeignSchedKey)
                    objELDELIXReservation.ReservedObjectID = 0
                Else
                    'Add reservations to TotalFBO depending on schedule type
                    strForeignSchedKey = objSPReservation.ForeignKey2
                    If strForeignSchedKey <> "" Then
                        objELDELIXReservation.Get_By_ID(CInt(strForeignSchedKey), m_objAppSettings.ELDELIXConnectionString)
                    End If
                    If strForeignSchedKey = "" Or objELDELIXReservation.RecordCount = 0 Then
                        objELDELIXReservation.AddNew()
                        objELDELIXReservation.CurrentRecord = objELDELIXReservation.RecordCount - 1
                        objELDELIXReservation.RsvResvID = 0
                    Else
                        objELDELIXReservation.CurrentRecord = objELDELIXReservation.RecordCount - 1
                        ' A reservation no longer in ELDELIX comes back as a row with RsvResvID
                        ' -1, which is added anew.
                        If objELDELIXReservation.RsvResvID = -1 Then objELDELIXReservation.RsvResvID = 0
                    End If

                    With objSPReservation
                        objELDELIXReservation.PilotID = .PilotID
                        objELDELIXReservation.StartDateTime = .StartDateTime
                        objELDELIXReservation.EndDateTime = .EndDateTime
                        objELDELIXReservation.Notes = .Notes
                        objELDELIXReservation.RsvStatus = 1
                        'Rather the reserve an aircraft reserve the instructor is scheduletypeID
                        ' is equal to 1 or 3
                        If .ScheduleTypeID = 1 Or .ScheduleTypeID = 3 Then
                            objELDELIXReservation.ReservedObjectID = CInt(.PlaneID)
                            objELDELIXReservation.ReservedObjectIsAircraft = 1
                        Else
                            objELDELIXReservation.ReservedObjectID = CInt(.InstructorID)
                            objELDELIXReservation.ReservedObjectIsAircraft = 0
                        End If
                    End With
                End If
            Next

            If lngSchedCount > 0 Then
                If objELDELIXReservation.Save Then
                    ' Both lists are walked with the same index, so reservation row n must belong
                    ' to schedule row n. Each branch above adds or positions one reservation row
                    ' per event for this reason.
                    For lngLoop = 0 To objSPReservation.RecordCount - 1
                        objSPReservation.CurrentRecord = lngLoop
                        objELDELIXReservation.CurrentRecord = lngLoop
                        objSPReservation.ForeignKey2 = objELDELIXReservation.RsvResvID
                        objSPReservation.EditSequence2 = objELDELIXReservation.RsvResvID
                    Next

                    'Save list is successfull clear TotalFBO migrated records
                    blnSuccessFlag = objSPReservation.SaveForTotalFBO(m_objAppSettings.WebUserID) And blnSuccessFlag
                Else
                    'Save was unsucessful
                    blnSuccessFlag = False
                End If
            End If

            ' Clean up
            Call objELDELIXReservation.DeleteZensaLioRsvResvLink(m_objAppSettings.ELDELIXConnectionString)

            'Return if success of saving change out to TotalFBO database
            ImportScheduleFromZensaLioToTotalFBO = blnSuccessFlag
        Catch ex As Exception
            objELDELIXReservation.DeleteZensaLioRsvResvLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportScheduleFromZensaLioToTotalFBO"
            Throw ex
        End Try
    End Function

    '*================================================================================================
    '* Description : Imports reservations from TotalFBO that have been inserted into the ZensaLio
    '*               reservations table.
    '*               NOTE: Reservations are deleted from the TotalFBO reservation table soon after
    '*                     being imported
    '*================================================================================================
    Public Function ImportScheduleFromTotalFBOToZensaLio() As Boolean
        Dim objSPSchedule As New JALRADOR.jalrador_Schedule
        Dim objELDELIXReservation As dbo_RsvResv
        Dim lngELDELIXSchedCount As Long
        Dim strStartDate As String
        Dim strEndDate As String
        Dim lngLoop As Short
        Dim blnSavedList As Boolean = True

        Try
            ' This is set in memory only, with no SaveState here. When called from
            ' ImportScheduleFromZensaLioToTotalFBO, that routine's SaveState persists it.
            If m_objAppSettings.LastScheduleSyncTime = "" Then
                m_objAppSettings.LastScheduleSyncTime = Now.ToString("MM/dd/yyyy")
            End If

            'Start the synchronization period at the current date
            strStartDate = Now.ToString("MM/dd/yyyy") & " 00:01:00"

            ' End is one day before start, so the window is inverted. objSPSchedule serves as the
            ' list that the AddNew rows below go into and that SaveForTotalFBO writes in one call.
            strEndDate = DateAdd(DateInterval.Day, -1, Now).ToString("MM/dd/yyyy") & " 23:59:00"
            Call objSPSchedule.Get_ForTotalFBOSchedule(strStartDate, strEndDate, m_objAppSettings.WebUserID)

            'Get new schedule records from the TotalFBO database
            objELDELIXReservation = New dbo_RsvResv
            Call objELDELIXReservation.Get_By_ZensaLioLink(m_objAppSettings.ELDELIXConnectionString)
            lngELDELIXSchedCount = objELDELIXReservation.RecordCount

            For lngLoop = 0 To lngELDELIXSchedCount - 1
                objELDELIXReservation.CurrentRecord = lngLoop

                objSPSchedule.AddNew()
                objSPSchedule.CurrentRecord = objSPSchedule.RecordCount - 1
                With objSPSchedule
                    .ForeignKey2 = objELDELIXReservation.RsvResvID
                    'This is a short field that is being filled with a long type, thus the Ctype.
                    .EditSequence2 = CType(objELDELIXReservation.ActionID, String)
                    .PilotID = objELDELIXReservation.PilotID
                    .InstructorID = objELDELIXReservation.InstructorID
                    .MechanicID = objELDELIXReservation.MechanicID
                    .PlaneID = objELDELIXReservation.PlaneID
                    .Notes = objELDELIXReservation.Notes
                    .StartDateTime = objELDELIXReservation.StartDateTime
                    .EndDateTime = objELDELIXReservation.EndDateTime
                    .PlaneLocationID = objELDELIXReservation.PlaneLocationID
                    .InstructorLocationID = objELDELIXReservation.InstructorLocationID
                    .MechanicLocationID = objELDELIXReservation.MechanicLocationID
                    ' New rows start unconfirmed and not deleted, with zero estimated and actual
                    ' duration.
                    .ScheduleFunctionID = 0
                    ' This is the number of minutes between start and end; 09:00 to 10:30 gives
                    ' 90. A start or end that CDate cannot parse throws. The catch then clears the
                    ' link table, and nothing from this run is saved.
                    .Duration = CInt(DateDiff(DateInterval.Minute, CDate(objELDELIXReservation.StartDateTime), CDate(objELDELIXReservation.EndDateTime)))
                    .EstDuration = 0
                    .ActualDuration = CStr(0)
                    .Confirmed = 0
                    .Deleted = 0
                    .Ordinal = 1
                End With
            Next

            ' objELDELIXReservation is reloaded with the records to delete. Their rows go into the
            ' same objSPSchedule, so one SaveForTotalFBO call carries both additions and
            ' deletions.
            Call objELDELIXReservation.Get_By_ZensaLioLink_For_Delete(m_objAppSettings.ELDELIXConnectionString)
            lngELDELIXSchedCount = objELDELIXReservation.RecordCount

            For lngLoop = 0 To lngELDELIXSchedCount - 1
                objELDELIXReservation.CurrentRecord = lngLoop

                objSPSchedule.AddNew()
                objSPSchedule.CurrentRecord = objSPSchedule.RecordCount - 1
                With objSPSchedule
                    .ForeignKey2 = objELDELIXReservation.RsvResvID
                    'This will flag the object to delete the corresponding schedule
                    .EditSequence2 = "-1"
                    .PlaneLocationID = objELDELIXReservation.PlaneLocationID
                    .InstructorLocationID = objELDELIXReservation.InstructorLocationID
                    .MechanicLocationID = objELDELIXReservation.MechanicLocationID
                End With
            Next

            blnSavedList = objSPSchedule.SaveForTotalFBO(m_objAppSettings.WebUserID)

            'Save list is successfull clear TotalFBO migrated records
            If blnSavedList Then Call objELDELIXReservation.DeleteZensaLioRsvResvLink(m_objAppSettings.ELDELIXConnectionString)

            ImportScheduleFromTotalFBOToZensaLio = blnSavedList
        Catch ex As Exception
            If objELDELIXReservation IsNot Nothing Then objELDELIXReservation.DeleteZensaLioRsvResvLink(m_objAppSettings.ELDELIXConnectionString)
            ex.Source = ex.Source & " :modSync.ImportScheduleFromTotalFBOToZensaLio"
            Throw ex
        End Try
    End Function
End Class
