' Sets up the link between the ZensaLio service and a SQL Server database, and keeps the settings
' the rest of the program reads. Load copies saved values from g_objAppSettings into the controls.
' Each tab's save button writes the controls back to g_objAppSettings, calls SaveState, and
' refreshes the matching g_ globals. The SQL connect handler builds m_objSQLServer and sets
' m_blnSQLConnected, and the script runner needs both. Run the steps in this order: connect to
' SQL, pick a database, Save Sign On, then execute the scripts. The import and clear actions go
' through IxreNix objects, driven by the location ID box or the saved connection string.
Imports System.IO

''' <summary>
''' The setup window covers the ZensaLio login, the SQL Server login and database choice, sync
''' direction, defaults and times, setup scripts, the first full import, and clearing link tables.
''' </summary>
Public Class frmSetup
    Inherits System.Windows.Forms.Form

    Dim m_objSPCustomer As JALRADOR.jalrador_Pilot
    ''' <summary>
    ''' SMO server shared by the connect handler and the script runner. Load creates it unconnected,
    ''' and each successful SQLConnect replaces it with a connected instance.
    ''' </summary>
    Dim m_objSQLServer As Microsoft.SqlServer.Management.Smo.Server
    ''' <summary>
    ''' Starts False. It becomes True only after SQLConnect returns without throwing, and goes back
    ''' to False if any later step of the connect handler fails. cmdExecuteSQLScript refuses to run
    ''' while it is False.
    ''' </summary>
    Dim m_blnSQLConnected As Boolean

#Region "cmdSPConnect_Click"
    ''' <summary>
    ''' Tests the ZensaLio credentials by logging in. Login's result is kept in g_strWebUserID. A
    ''' blank result counts as a failed sign-on and nothing is saved. Otherwise the sign-on,
    ''' password and ID are persisted together.
    ''' </summary>
    Private Sub cmdSPConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSPConnect.Click

        'This will check to see if we can connect to ZensaLio.

        Try
            'Check hook to see if we can connect to ZensaLio
            Dim objConnect As JALRADOR.jalrador_Web_User

            objConnect = New JALRADOR.jalrador_Web_User

            ' The global is overwritten on every attempt, including a failed one, while the saved
            ' WebUserID keeps its last successful value.
            g_strWebUserID = objConnect.Login(txtSignOn.Text, txtPassword.Text)

            If g_strWebUserID = "" Then
                ' &HFF& is red in OLE color order (blue, green, red), marking the failure text.
                lblMessage1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                lblMessage1.Text = "Could not connect with ZensaLio, verify sign on information"
                Exit Sub
            Else
                ' A value with the high bit set is read by FromOle as a system color, so the
                ' success text uses a theme color rather than a fixed one.
                lblMessage1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
                lblMessage1.Text = "Successfully Connected with ZensaLio"
                'Save all the current password
                g_objAppSettings.SignOn = txtSignOn.Text
                ' SaveState runs only on this success path, so a failed login never persists the
                ' typed password.
                g_objAppSettings.Password = txtPassword.Text
                g_objAppSettings.WebUserID = g_strWebUserID
                g_objAppSettings.SaveState()

                'Disable the connect button
                cmdSPConnect.Enabled = False
                Exit Sub
            End If

        Catch oExcept As Exception

            ' Clears any earlier success text so it does not sit beside the error box.
            lblMessage1.Text = ""

            'Probably a sign on problem
            oExcept.Source = ""
            ' Unlike the other handlers, Source is blanked rather than tagged with the handler
            ' name before HandleError sees it.
            Call HandleError(oExcept)
            MsgBox("Invalid Sign On", MsgBoxStyle.Critical, "ELDELIX Connect")
        End Try

    End Sub
#End Region

#Region "cmdELDELIXConnect_Click"
    ''' <summary>
    ''' Connects to SQL Server with the typed machine name and login, then rebuilds the database
    ''' list from the server. Any failure lands in the catch, which leaves m_blnSQLConnected False.
    ''' </summary>
    Private Sub cmdELDELIXConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdELDELIXConnect.Click
        Dim shtX As Short

        Try

            'Disconnect from the server first
            m_objSQLServer.ConnectionContext.Disconnect()
            ' SQLConnect throws on bad credentials or an unreachable server, so the flag below is
            ' set only after a real connection.
            Call SQLConnect()
            m_blnSQLConnected = True

            'Get a list of all the databases
            lblMessage2.Text = "Retrieving SQL Tables"

            cmbDatabases.Enabled = True
            cmbDatabases.Items.Clear()
            ' The list is rebuilt from scratch by position. It replaces the single saved entry
            ' Load put in the combo.
            For shtX = 0 To m_objSQLServer.Databases.Count - 1
                cmbDatabases.Items.Add(m_objSQLServer.Databases(shtX).Name)
            Next

            ' Selecting the first database fires SelectedIndexChanged, which enables Save Sign On.
            ' If the server lists no databases, index 0 is out of range, so this throws and the
            ' catch marks the connection failed.
            cmbDatabases.SelectedIndex = 0
            lblMessage2.Text = "Successfully Connect with SQL"

        Catch oExcept As Exception
            m_blnSQLConnected = False
            oExcept.Source = oExcept.Source & " :frmSetup.cmdELDELIXConnect"
            Call HandleError(oExcept)
            MsgBox("The following error has occured:" & oExcept.Message, MsgBoxStyle.Critical, "ELDELIX Connect")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ServerConnection first and then wraps it in a new SMO Server. If Connect throws,
    ''' m_objSQLServer keeps its previous object.
    ''' </summary>
    Private Function SQLConnect()

        Dim sc As New Microsoft.SqlServer.Management.Common.ServerConnection

        ' False selects SQL Server authentication, which uses the Login and Password below,
        ' instead of Windows authentication.
        sc.LoginSecure = False
        sc.ServerInstance = txtMachineName.Text
        sc.Login = txtELDELIXSignOn.Text
        sc.Password = txtELDELIXPassword.Text
        sc.Connect()
        'Create the server object and connect
        m_objSQLServer = New Microsoft.SqlServer.Management.Smo.Server(sc)


    End Function
#End Region

#Region "cmdSaveSignOn_Click"
    ''' <summary>
    ''' Persists the SQL sign-on and the selected database without testing them. The button is
    ''' enabled once a database is selected, including the saved one Load selects. Example: machine
    ''' SRV1, database Ops and user u1 give "Data Source=SRV1;Initial Catalog=Ops;User
    ''' Id=u1;Password=" followed by the password box text, then ";Connect Timeout=30".
    ''' </summary>
    Private Sub cmdSaveSignOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveSignOn.Click

        'This will save the settings to the state file

        'SQL Server Sign On
        g_objAppSettings.MachineName = txtMachineName.Text
        g_objAppSettings.ELDELIXSignOn = txtELDELIXSignOn.Text
        g_objAppSettings.ELDELIXPassword = txtELDELIXPassword.Text
        g_objAppSettings.ELDELIXDatabase = cmbDatabases.SelectedItem

        ' The string is built from the same text boxes used by Connect plus the selected database.
        ' It is also copied to g_strELDELIXConnectionString so later database calls use it without a
        ' restart.
        g_objAppSettings.ELDELIXConnectionString = "Data Source=" & txtMachineName.Text & ";Initial Catalog=" & cmbDatabases.SelectedItem & ";User Id=" & txtELDELIXSignOn.Text & ";Password=" & txtELDELIXPassword.Text & ";Connect Timeout=30"

        'Save the settings
        g_objAppSettings.SaveState()

        'Connection String
        g_strELDELIXConnectionString = g_objAppSettings.ELDELIXConnectionString

        lblMessage2.Text = "Successfully Saved Connection..."

    End Sub
#End Region

#Region "frmSetup_Load"
    ''' <summary>
    ''' Show plus DoEvents paints the form before the slower setup below, and the wait cursor covers
    ''' that work.
    ''' </summary>
    Private Sub frmSetup_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Show()
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Create the customer object
        m_objSPCustomer = New JALRADOR.jalrador_Pilot
        ' The empty Server object lets cmdELDELIXConnect call Disconnect before the first real
        ' connection.
        m_objSQLServer = New Microsoft.SqlServer.Management.Smo.Server()

        txtSignOn.Text = g_objAppSettings.SignOn
        txtPassword.Text = g_objAppSettings.Password
        txtMachineName.Text = g_objAppSettings.MachineName
        txtELDELIXSignOn.Text = g_objAppSettings.ELDELIXSignOn
        txtELDELIXPassword.Text = g_objAppSettings.ELDELIXPassword
        ' The global is reset from saved state each time the form opens. Code outside this form
        ' therefore keeps the last saved string until Save Sign On runs again.
        g_strELDELIXConnectionString = g_objAppSettings.ELDELIXConnectionString

        ' Until Connect runs, the combo holds only the saved database. Selecting it fires
        ' SelectedIndexChanged, so Save Sign On is available at once.
        If g_objAppSettings.ELDELIXDatabase <> "" Then
            cmbDatabases.Items.Add(g_objAppSettings.ELDELIXDatabase)
            cmbDatabases.SelectedIndex = 0
        End If

        'sync settings
        If g_blnSPControlsContactInfo Then
            ' The 0 button of each pair is the ZensaLio side and the 1 button is Total FBO. A True
            ' SPControls flag selects the 0 button.
            optContactInfo0.Checked = True
        Else
            optContactInfo1.Checked = True
        End If
        If g_blnSPControlsLicenseRatings Then
            optLicenseRatings0.Checked = True
        Else
            optLicenseRatings1.Checked = True
        End If
        If g_blnSPControlsMedicalBFRDates Then
            optDates0.Checked = True
        Else
            optDates1.Checked = True
        End If
        If g_blnSPControlsSchedule Then
            optSchedule0.Checked = True
        Else
            optSchedule1.Checked = True
        End If

        'Default Sync Data
        If g_blnSyncPilots = True Then
            chkDefault0.Checked = True
        Else
            chkDefault0.Checked = False
        End If
        If g_blnSyncAircraft = True Then
            chkDefault1.Checked = True
        Else
            chkDefault1.Checked = False
        End If
        If g_blnSyncAircraftMaintTimes = True Then
            chkDefault6.Checked = True
        Else
            chkDefault6.Checked = False
        End If
        If g_blnSyncPilotAircraftCheckOuts = True Then
            chkDefault2.Checked = True
        Else
            chkDefault2.Checked = False
        End If
        If g_blnSyncSchedule = True Then
            chkDefault3.Checked = True
        Else
            chkDefault3.Checked = False
        End If
        If g_blnSyncDispatch = True Then
            chkDefault4.Checked = True
        Else
            chkDefault4.Checked = False
        End If
        If g_blnSyncDispatchWithZensaLio = True Then
            chkDefault5.Checked = True
        Else
            chkDefault5.Checked = False
        End If
        ' With no recorded dispatch sync time, today's date in short-date form is used and also
        ' written back to the global. The box shows the dispatch time, but cmdSaveSycnDir saves
        ' its text as both the dispatch and the schedule time.
        If g_varLastDispatchSyncTime = "" Then
            g_varLastDispatchSyncTime = Format(Now, "Short Date")
        End If
        txtScheduleDate.Text = g_varLastDispatchSyncTime
        ' The integer globals are shown by implicit conversion to text. cmdSaveDefaults converts
        ' them back with CInt.
        txtScheduleDays.Text = g_intScheduleSyncDays
        txtDispatchDays.Text = g_intDispatchSyncDays
        txtSyncInterval.Text = g_intSyncInterval

        'Start and End Time
        cmbSyncStartTime.Items.Add("1:00 am")
        cmbSyncStartTime.Items.Add("2:00 am")
        cmbSyncStartTime.Items.Add("3:00 am")
        cmbSyncStartTime.Items.Add("4:00 am")
        cmbSyncStartTime.Items.Add("5:00 am")
        cmbSyncStartTime.Items.Add("6:00 am")
        cmbSyncStartTime.Items.Add("7:00 am")
        cmbSyncStartTime.Items.Add("8:00 am")
        cmbSyncStartTime.Items.Add("9:00 am")
        cmbSyncStartTime.Items.Add("10:00 am")
        cmbSyncStartTime.Items.Add("11:00 am")
        cmbSyncStartTime.Items.Add("12:00 pm")
        cmbSyncStartTime.Items.Add("1:00 pm")
        cmbSyncStartTime.Items.Add("2:00 pm")
        cmbSyncStartTime.Items.Add("3:00 pm")
        cmbSyncStartTime.Items.Add("4:00 pm")
        cmbSyncStartTime.Items.Add("5:00 pm")
        cmbSyncStartTime.Items.Add("6:00 pm")
        cmbSyncStartTime.Items.Add("7:00 pm")
        cmbSyncStartTime.Items.Add("8:00 pm")
        cmbSyncStartTime.Items.Add("9:00 pm")
        cmbSyncStartTime.Items.Add("10:00 pm")
        cmbSyncStartTime.Items.Add("11:00 pm")
        cmbSyncStartTime.Items.Add("12:00 am")

        cmbSyncEndTime.Items.Add("1:00 am")
        cmbSyncEndTime.Items.Add("2:00 am")
        cmbSyncEndTime.Items.Add("3:00 am")
        cmbSyncEndTime.Items.Add("4:00 am")
        cmbSyncEndTime.Items.Add("5:00 am")
        cmbSyncEndTime.Items.Add("6:00 am")
        cmbSyncEndTime.Items.Add("7:00 am")
        cmbSyncEndTime.Items.Add("8:00 am")
        cmbSyncEndTime.Items.Add("9:00 am")
        cmbSyncEndTime.Items.Add("10:00 am")
        cmbSyncEndTime.Items.Add("11:00 am")
        cmbSyncEndTime.Items.Add("12:00 pm")
        cmbSyncEndTime.Items.Add("1:00 pm")
        cmbSyncEndTime.Items.Add("2:00 pm")
        cmbSyncEndTime.Items.Add("3:00 pm")
        cmbSyncEndTime.Items.Add("4:00 pm")
        cmbSyncEndTime.Items.Add("5:00 pm")
        cmbSyncEndTime.Items.Add("6:00 pm")
        cmbSyncEndTime.Items.Add("7:00 pm")
        cmbSyncEndTime.Items.Add("8:00 pm")
        cmbSyncEndTime.Items.Add("9:00 pm")
        cmbSyncEndTime.Items.Add("10:00 pm")
        cmbSyncEndTime.Items.Add("11:00 pm")
        cmbSyncEndTime.Items.Add("12:00 am")

        ' Setting Text selects an item only when the saved string matches one. cmdSaveSycnDir
        ' stores SelectedItem, not Text, so a saved value that is not in the list is not carried
        ' into the next save.
        cmbSyncStartTime.Text = g_strSyncStartTime
        cmbSyncEndTime.Text = g_strSyncEndTime

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
#End Region

#Region "cmbDatabases_SelectedIndexChanged"
    ''' <summary>
    ''' Enabling Save Sign On here ties it to a database being picked, whether by Load, by Connect,
    ''' or by the user.
    ''' </summary>
    Private Sub cmbDatabases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatabases.SelectedIndexChanged

        cmdSaveSignOn.Enabled = True

    End Sub
#End Region

#Region "_cmdClose_0_Click"
    ''' <summary>
    ''' Each tab has its own close button. All five handlers only close the form, so edits that were
    ''' not saved on a tab are dropped.
    ''' </summary>
    Private Sub _cmdClose_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdClose_0.Click

        Me.Close()

    End Sub
#End Region

#Region "cmdExecuteSQLScript_Click"
    ''' <summary>
    ''' Runs the setup scripts Tables.sql, Triggers.sql and StoredProcs.sql from the application
    ''' folder. It needs a SQL connection made in this form session and a saved database name.
    ''' </summary>
    Private Sub cmdExecuteSQLScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuteSQLScript.Click

        Dim objStrmReader As StreamReader
        Dim strScript As String

        Try

            Cursor.Current = Cursors.WaitCursor
            ' The flag is set only by a connect in this session, so settings saved in an earlier
            ' run are not enough to run the scripts.
            If Not m_blnSQLConnected Then
                MsgBox("You need to establish a SQL Connection first.  Click on the Connections tab to continue...")
            Else
                lblMessage3.Text = "Executing Table Script "

                ' The scripts run in a fixed order: Tables, then Triggers, then StoredProcs. They
                ' target the saved ELDELIXDatabase, not the current combo selection, so Save Sign On
                ' must come first. A failure stops at that script, and lblMessage3 still names the
                ' step that was running.
                objStrmReader = New StreamReader(Application.StartupPath & "/Tables.sql")
                strScript = objStrmReader.ReadToEnd()
                objStrmReader.Close()

                ' The database is looked up by name on the connected server. If the saved name is
                ' not on that server, the lookup fails and the catch reports the error.
                m_objSQLServer.Databases(g_objAppSettings.ELDELIXDatabase).ExecuteNonQuery(strScript)

                lblMessage3.Text = "Executing Trigger Script "

                objStrmReader = New StreamReader(Application.StartupPath & "/Triggers.sql")
                strScript = objStrmReader.ReadToEnd()
                objStrmReader.Close()
                m_objSQLServer.Databases(g_objAppSettings.ELDELIXDatabase).ExecuteNonQuery(strScript)

                lblMessage3.Text = "Executing Stored Proc Script "

                objStrmReader = New StreamReader(Application.StartupPath & "/StoredProcs.sql")
                strScript = objStrmReader.ReadToEnd()
                objStrmReader.Close()
                m_objSQLServer.Databases(g_objAppSettings.ELDELIXDatabase).ExecuteNonQuery(strScript)


                lblMessage3.Text = "Successfully Executed SQL Scripts"
            End If

            Cursor.Current = Cursors.Default

        Catch oExcept As Exception

            oExcept.Source = oExcept.Source & " :frmSetup.cmdExecuteSQLScript"
            Call HandleError(oExcept)
            MsgBox("The following error has occured:" & oExcept.Message, MsgBoxStyle.Critical, "ELDELIX Connect")

        End Try

    End Sub
#End Region

#Region "_cmdClose_1_Click"
    Private Sub _cmdClose_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdClose_1.Click

        Me.Close()

    End Sub
#End Region

#Region "cmdSaveSycnDir_Click()"
    ''' <summary>
    ''' Writes the four direction pairs, the last sync date and the sync window to settings, saves
    ''' them, and then copies them into the globals. A pair with neither button checked leaves its
    ''' stored value unchanged, because of the ElseIf.
    ''' </summary>
    Private Sub cmdSaveSycnDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveSycnDir.Click
        Dim frmStatusUpdate As frmStatus
        frmStatusUpdate = New frmStatus

        'This will save the settings to the state file
        If optContactInfo0.Checked Then
            g_objAppSettings.SPControlsContactInfo = True
        ElseIf optContactInfo1.Checked Then
            g_objAppSettings.SPControlsContactInfo = False
        End If
        If optLicenseRatings0.Checked Then
            g_objAppSettings.SPControlsLicenseRatings = True
        ElseIf optLicenseRatings1.Checked Then
            g_objAppSettings.SPControlsLicenseRatings = False
        End If
        If optDates0.Checked Then
            g_objAppSettings.SPControlsMedicalBFRDates = True
        ElseIf optDates1.Checked Then
            g_objAppSettings.SPControlsMedicalBFRDates = False
        End If
        If optSchedule0.Checked Then
            g_objAppSettings.SPControlsSchedule = True
        ElseIf optSchedule1.Checked Then
            g_objAppSettings.SPControlsSchedule = False
        End If
        ' One date box feeds both the dispatch and the schedule sync times. Entering 3/1 sets both
        ' to that date, and the globals change before SaveState.
        g_varLastDispatchSyncTime = txtScheduleDate.Text
        g_varLastScheduleSyncTime = txtScheduleDate.Text
        g_objAppSettings.LastDispatchSyncTime = g_varLastDispatchSyncTime
        g_objAppSettings.LastScheduleSyncTime = g_varLastScheduleSyncTime
        ' The selected entries are stored, not the typed combo text. Example: picking "6:00 pm"
        ' stores exactly that string, which Load later matches against the list.
        g_objAppSettings.SyncStartTime = cmbSyncStartTime.SelectedItem
        g_objAppSettings.SyncEndTime = cmbSyncEndTime.SelectedItem

        'Save the settings
        g_objAppSettings.SaveState()

        'Set the globals
        g_blnSPControlsContactInfo = g_objAppSettings.SPControlsContactInfo
        g_blnSPControlsLicenseRatings = g_objAppSettings.SPControlsLicenseRatings
        g_blnSPControlsMedicalBFRDates = g_objAppSettings.SPControlsMedicalBFRDates
        g_blnSPControlsSchedule = g_objAppSettings.SPControlsSchedule
        g_strSyncStartTime = g_objAppSettings.SyncStartTime
        g_strSyncEndTime = g_objAppSettings.SyncEndTime

        'Show it
        frmStatusUpdate.Show()
        frmStatusUpdate.lblFunction.Text = "Successfull Saved Record..."
        frmStatusUpdate.cmdOk.Visible = True

    End Sub
#End Region

#Region "cmdCloseDefault3_Click()"
    Private Sub cmdCloseDefault3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDefault3.Click

        Me.Close()

    End Sub
#End Region

#Region "cmdSaveDefaults_Click()"
    ''' <summary>
    ''' Saves the default sync flags and the numeric day and interval values, then refreshes the
    ''' globals. No handler guards this code, so non-numeric text in the three boxes raises an error
    ''' at CInt, before SaveState runs. The boolean globals set above it stay changed in memory.
    ''' CInt rounds halves to even, so "2.5" gives 2 and "7.5" gives 8.
    ''' </summary>
    Private Sub cmdSaveDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveDefaults.Click
        Dim frmStatusUpdate As frmStatus
        frmStatusUpdate = New frmStatus

        'Set the variables
        'Sync Bits
        If chkDefault0.Checked Then
            g_objAppSettings.SyncPilots = True
        Else
            g_objAppSettings.SyncPilots = False
        End If
        If chkDefault1.Checked Then
            g_objAppSettings.SyncAircraft = True
        Else
            g_objAppSettings.SyncAircraft = False
        End If
        If chkDefault6.Checked Then
            g_objAppSettings.SyncAircraftMaintTimes = True
        Else
            g_objAppSettings.SyncAircraftMaintTimes = False
        End If
        If chkDefault2.Checked Then
            g_objAppSettings.SyncPilotAircraftCheckOuts = True
        Else
            g_objAppSettings.SyncPilotAircraftCheckOuts = False
        End If
        If chkDefault3.Checked Then
            g_objAppSettings.SyncSchedule = True
        Else
            g_objAppSettings.SyncSchedule = False
        End If
        If chkDefault4.Checked Then
            g_objAppSettings.SyncDispatch = True
        Else
            g_objAppSettings.SyncDispatch = False
        End If
        If chkDefault5.Checked Then
            g_objAppSettings.SyncDispatchWithZensaLio = True
        Else
            g_objAppSettings.SyncDispatchWithZensaLio = False
        End If

        g_objAppSettings.ScheduleSyncDays = txtScheduleDays.Text
        g_objAppSettings.DispatchSyncDays = txtDispatchDays.Text
        g_objAppSettings.SyncInterval = txtSyncInterval.Text

        'Set the globals
        g_blnSyncPilots = g_objAppSettings.SyncPilots
        g_blnSyncAircraft = g_objAppSettings.SyncAircraft
        g_blnSyncAircraftMaintTimes = g_objAppSettings.SyncAircraftMaintTimes
        g_blnSyncPilotAircraftCheckOuts = g_objAppSettings.SyncPilotAircraftCheckOuts
        g_blnSyncSchedule = g_objAppSettings.SyncSchedule
        g_blnSyncDispatch = g_objAppSettings.SyncDispatch
        g_blnSyncDispatchWithZensaLio = g_objAppSettings.SyncDispatchWithZensaLio

        g_intScheduleSyncDays = CInt(g_objAppSettings.ScheduleSyncDays)
        g_intDispatchSyncDays = CInt(g_objAppSettings.DispatchSyncDays)
        g_intSyncInterval = CInt(g_objAppSettings.SyncInterval)

        'Save the settings
        g_objAppSettings.SaveState()

        'Show it
        frmStatusUpdate.Show()
        frmStatusUpdate.lblFunction.Text = "Successfully Saved Record..."
        frmStatusUpdate.cmdOk.Visible = True

    End Sub
#End Region

#Region "cmdClose2_Click()"
    Private Sub cmdClose2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose2.Click

        Me.Close()

    End Sub
#End Region

#Region "cmdClose4_Click()"
    Private Sub cmdClose4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose4.Click

        Me.Close()

    End Sub
#End Region

#Region "cmdExecuteFullSync_Click()"
    ''' <summary>
    ''' Runs up to three one-way imports after a confirmation: customers, then aircraft, then pilot
    ''' check-outs. blnSuccessfull starts True, so an unchecked step is skipped without counting as
    ''' a failure. A failed step stops every later checked step. Each step that succeeds records Now
    ''' as its last sync time and saves at once, so a later failure keeps the earlier timestamps.
    ''' </summary>
    Private Sub cmdExecuteFullSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuteFullSync.Click

        Dim objSync As IxreNix.dboSync
        Dim blnSuccessfull As Boolean
        Dim objStatus As frmStatus
        Dim intLocationID As Integer

        'Create the object
        objSync = New IxreNix.dboSync
        objStatus = New frmStatus

        Try
            If MessageBox.Show("Are you sure you want to Import Records?", "Please Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor
            objStatus.Show()
            blnSuccessfull = True
            ' The location ID is converted once here, so non-numeric text fails before any import
            ' starts. The catch then closes the status window. Example: "12" becomes 12. The
            ' check-out step converts the same text again with CLng.
            intLocationID = CInt(txtLocationID.Text)

            'Import Customers from ELDELIX to ZensaLio
            If chkSync0.Checked Then
                objStatus.lblFunction.Text = "Importing Customer From Total FBO to ZensaLio (Full)..."
                System.Windows.Forms.Application.DoEvents()
                ' Only the True or False result is used. A False here skips the aircraft and
                ' check-out steps below.
                If objSync.ImportCustomersFromELDELIXToZensaLioNoCheck(intLocationID, False) Then
                    blnSuccessfull = True
                Else
                    blnSuccessfull = False
                End If

                'Set the last customer sync time
                If blnSuccessfull Then
                    g_varLastCustomerSyncTime = Now
                    g_objAppSettings.LastCustomerSyncTime = g_varLastCustomerSyncTime
                    g_objAppSettings.SaveState()
                End If
            End If

            'Import Aircraft
            If chkSync1.Checked And blnSuccessfull Then
                objStatus.lblFunction.Text = "Importing Aircraft From Total FBO To ZensaLio..."
                System.Windows.Forms.Application.DoEvents()
                blnSuccessfull = objSync.ImportAircraftFromELDELIXToZensaLio(CInt(txtLocationID.Text))
                If blnSuccessfull Then
                    g_varLastAircraftSyncTime = Now
                    g_objAppSettings.LastAircraftSyncTime = g_varLastAircraftSyncTime
                    g_objAppSettings.SaveState()
                End If
            End If

            'Import Pilot Checkouts
            If chkSync2.Checked And blnSuccessfull Then
                objStatus.lblFunction.Text = "Importing Pilot Check Outs From Total FBO To ZensaLio..."
                System.Windows.Forms.Application.DoEvents()
                blnSuccessfull = objSync.ImportPilotCheckOutsFromELDELIXToZensaLio(CLng(txtLocationID.Text))
                If blnSuccessfull Then
                    g_varLastAircraftCheckOut = Now
                    g_objAppSettings.LastAircraftCheckOut = g_varLastAircraftCheckOut
                    g_objAppSettings.SaveState()
                End If
            End If

            Cursor.Current = Cursors.Default
            ' The status window reports only the overall outcome, not which step failed.
            If blnSuccessfull Then
                objStatus.lblFunction.Text = "Sync Successfull..."
                objStatus.cmdOk.Visible = True
            Else
                objStatus.lblFunction.Text = "Please correct problem(s) and try operation again..."
                objStatus.cmdOk.Visible = True
            End If

        Catch oExcept As Exception
            objStatus.Close()
            oExcept.Source = oExcept.Source & " :frmSetup.cmdExecuteFullSync"
            Call HandleError(oExcept)
            MsgBox("The following error has occured:" & oExcept.Message, MsgBoxStyle.Critical, "ELDELIX Connect")
        End Try

    End Sub
#End Region

#Region "cmdExecuteClearTables_Click()"
    ''' <summary>
    ''' Deletes link records for each checked table through the matching IxreNix object. The boxes
    ''' are cleared and the status is set only after every checked clear succeeds.
    ''' </summary>
    Private Sub cmdExecuteClearTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuteClearTables.Click

        Dim objPilot As IxreNix.dbo_Pilot
        Dim objPlane As IxreNix.dbo_Plane
        Dim objDispatch As IxreNix.dbo_Disp
        Dim objSchedule As IxreNix.dbo_RsvResv

        'Create the object
        objPilot = New IxreNix.dbo_Pilot
        objPlane = New IxreNix.dbo_Plane
        objDispatch = New IxreNix.dbo_Disp
        objSchedule = New IxreNix.dbo_RsvResv

        Try
            ' Each clear uses the saved ELDELIXConnectionString, not the text boxes on the
            ' Connections tab. Clears run in order. If one throws, the earlier deletions stay done
            ' and every box stays checked.
            If chkClearPilotTable.Checked Then

                'Delete the records
                objPilot.DeleteZensaLioLink(g_objAppSettings.ELDELIXConnectionString)

            End If

            If chkClearPilotACTable.Checked Then

                'Delete the records
                objPlane.DeleteZensaLioPilotAAFLink(g_objAppSettings.ELDELIXConnectionString)

            End If

            If chkClearAircraftTable.Checked Then

                'Delete the records
                objPlane.DeleteZensaLioAircraftLink(g_objAppSettings.ELDELIXConnectionString)

            End If

            If chkClearDispatchTable.Checked Then

                'Delete the records
                objDispatch.DeleteZensaLioDispLink(g_objAppSettings.ELDELIXConnectionString)

            End If

            If chkClearScheduleTable.Checked Then

                'Delete the records
                objSchedule.DeleteZensaLioRsvResvLink(g_objAppSettings.ELDELIXConnectionString)

            End If

            ' Unchecking the boxes here means a second click does nothing until the user checks
            ' the boxes again.
            chkClearPilotTable.Checked = False
            chkClearPilotACTable.Checked = False
            chkClearAircraftTable.Checked = False
            chkClearDispatchTable.Checked = False
            chkClearScheduleTable.Checked = False
            lblStatus.Text = "Successfully Executed Scripts"

        Catch oExcept As Exception
            oExcept.Source = oExcept.Source & " :frmSetup.cmdExecuteClearTables_Click"
            Call HandleError(oExcept)
            MsgBox("The following error has occured:" & oExcept.Message, MsgBoxStyle.Critical, "ELDELIX Connect")
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Editing either ZensaLio field re-enables Connect, which is disabled after a successful
    ''' login.
    ''' </summary>
    Private Sub txtSignOn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSignOn.TextChanged
        ' Load also raises this when it fills the box from saved settings and the text changes, so
        ' Connect is enabled when the form opens.
        cmdSPConnect.Enabled = True
    End Sub

    Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
        cmdSPConnect.Enabled = True
    End Sub
End Class
