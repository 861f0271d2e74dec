' Shared state for the whole application. mdiMain fills it from the settings object when it loads.
' The connection string, sync times, sync flags, day counts, interval and time window are assigned
' only when all required settings are present and login succeeds. Otherwise they keep their
' defaults: Nothing for strings, False for flags and zero for counts.
Imports IxreNix

Module modGlobals
    Public g_objAppSettings As dbo_AppSettings
    Public g_blnConnected As Boolean           'ZensaLio Database connection established?
    Public g_strWebUserID As String
    Public g_strELDELIXConnectionString As String
    ''' <summary>
    ''' The last-sync times are held as strings exactly as they are copied from the settings object.
    ''' </summary>
    Public g_varLastCustomerSyncTime As String
    Public g_varLastAircraftSyncTime As String
    Public g_varLastAircraftMaintSyncTime As String
    Public g_varLastDispatchSyncTime As String
    Public g_varLastScheduleSyncTime As String
    Public g_varLastAircraftCheckOut As String
    Public g_blnSPControlsContactInfo As Boolean
    Public g_blnSPControlsLicenseRatings As Boolean
    Public g_blnSPControlsMedicalBFRDates As Boolean
    Public g_blnSPControlsSchedule As Boolean
    Public g_blnSyncPilots As Boolean
    Public g_blnSyncAircraft As Boolean
    Public g_blnSyncAircraftMaintTimes As Boolean
    Public g_blnSyncPilotAircraftCheckOuts As Boolean
    Public g_blnSyncSchedule As Boolean
    Public g_blnSyncDispatch As Boolean
    Public g_blnSyncDispatchWithZensaLio As Boolean
    Public g_intScheduleSyncDays As Integer
    Public g_intDispatchSyncDays As Integer
    Public g_intSyncInterval As Integer
    Public g_strSyncStartTime As String
    Public g_strSyncEndTime As String

End Module
