''' <summary>
''' On load, shows a splash screen and reads the application settings into the shared globals. If
''' any required credential or connection setting is blank, it opens the setup form as a child
''' window and skips sign-in. Otherwise it logs the web user in, saves the returned user ID back to
''' the settings, and copies the sync times, flags, day counts and interval into globals. Any
''' exception closes the splash, clears g_blnConnected, is logged through HandleError and is shown
''' to the user. The menu items open setup or sync child windows, or close the main window.
''' </summary>
Public Class mdiMain

    Private Sub mdiMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objSplash As frmSplash
        Dim objUser As JALRADOR.jalrador_Web_User

        'Loading Information
        objSplash = New frmSplash

        Try
            Cursor.Current = Cursors.WaitCursor

            ' DoEvents before and after Show gives the splash a chance to paint before the
            ' blocking settings load.
            Application.DoEvents()
            objSplash.Show()
            Application.DoEvents()

            'retrieve global values from registry or DB
            g_objAppSettings = New IxreNix.dbo_AppSettings
            ' The four stored-procedure control flags are copied before the completeness check, so
            ' they are set even when setup still has to be entered.
            g_blnSPControlsContactInfo = g_objAppSettings.SPControlsContactInfo
            g_blnSPControlsLicenseRatings = g_objAppSettings.SPControlsLicenseRatings
            g_blnSPControlsMedicalBFRDates = g_objAppSettings.SPControlsMedicalBFRDates
            g_blnSPControlsSchedule = g_objAppSettings.SPControlsSchedule

            ' Or (not OrElse) reads all seven properties even after a blank one is found. A single
            ' blank value sends the user to setup, and the sync globals then keep their default
            ' values.
            If g_objAppSettings.SignOn = "" Or g_objAppSettings.Password = "" Or g_objAppSettings.MachineName = "" Or _
                  g_objAppSettings.ELDELIXSignOn = "" Or g_objAppSettings.ELDELIXPassword = "" Or _
                  g_objAppSettings.ELDELIXDatabase = "" Or g_objAppSettings.ELDELIXConnectionString = "" Then

                'settings haven't been entered yet
                Dim SetupForm As frmSetup

                SetupForm = New frmSetup
                SetupForm.MdiParent = Me

                SetupForm.Show()
            Else
                'Authenticate User
                objUser = New JALRADOR.jalrador_Web_User
                ' SaveState runs before the remaining globals are copied. If login or saving
                ' throws, the Catch block runs and none of the sync settings below are loaded.
                g_strWebUserID = objUser.Login(g_objAppSettings.SignOn, g_objAppSettings.Password)
                objUser = Nothing

                g_objAppSettings.WebUserID = g_strWebUserID
                g_objAppSettings.SaveState()

                g_strELDELIXConnectionString = g_objAppSettings.ELDELIXConnectionString
                g_varLastCustomerSyncTime = g_objAppSettings.LastCustomerSyncTime
                g_varLastAircraftSyncTime = g_objAppSettings.LastAircraftSyncTime
                g_varLastAircraftMaintSyncTime = g_objAppSettings.LastAircraftMaintSyncTime
                g_varLastDispatchSyncTime = g_objAppSettings.LastDispatchSyncTime
                g_varLastScheduleSyncTime = g_objAppSettings.LastScheduleSyncTime
                g_blnSyncPilots = g_objAppSettings.SyncPilots
                g_blnSyncAircraft = g_objAppSettings.SyncAircraft
                g_blnSyncAircraftMaintTimes = g_objAppSettings.SyncAircraftMaintTimes
                g_blnSyncPilotAircraftCheckOuts = g_objAppSettings.SyncPilotAircraftCheckOuts
                g_blnSyncSchedule = g_objAppSettings.SyncSchedule
                g_blnSyncDispatch = g_objAppSettings.SyncDispatch
                g_blnSyncDispatchWithZensaLio = g_objAppSettings.SyncDispatchWithZensaLio
                g_intScheduleSyncDays = g_objAppSettings.ScheduleSyncDays
                g_intDispatchSyncDays = g_objAppSettings.DispatchSyncDays
                g_intSyncInterval = g_objAppSettings.SyncInterval
                g_strSyncStartTime = g_objAppSettings.SyncStartTime
                g_strSyncEndTime = g_objAppSettings.SyncEndTime

            End If

            objSplash.Close()

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The splash is closed here as well, so it does not stay on screen after a failure
            ' during loading.
            objSplash.Close()
            g_blnConnected = False
            Cursor.Current = Cursors.Default
            HandleError(ex)
            MsgBox("The following error has occured:" & ex.Message, MsgBoxStyle.Critical, "ELDELIX Connect")
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub mnuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetup.Click
        Dim SetupForm As frmSetup

        ' A new instance is created on every click, so repeated clicks open several setup windows
        ' inside this MDI parent.
        SetupForm = New frmSetup
        SetupForm.MdiParent = Me

        SetupForm.Show()
    End Sub

    Private Sub mnuSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSync.Click
        Dim SyncForm As frmSync

        ' Each click opens a separate sync child window in the same way as setup.
        SyncForm = New frmSync
        SyncForm.MdiParent = Me
        SyncForm.Show()
    End Sub
End Class
