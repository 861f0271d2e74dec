Imports IxreNix
Imports System.ServiceProcess
Imports System.ComponentModel

''' <summary>
''' Windows service whose work all happens in the timer handler. InitializeComponent already enables
''' the timer, so ticks start without anything in OnStart.
''' </summary>
Public Class ZensaLioSync
    Inherits System.ServiceProcess.ServiceBase

    Private m_objELDELIX As dboSync
    Private m_objAppSettings As IxreNix.dbo_AppSettings
    Private m_strWebUserID As String
    Private m_blnSyncPilots As Boolean
    Private m_blnSyncAircraft As Boolean
    Private m_blnSyncAircraftMaintTimes As Boolean
    Private m_blnSyncPilotAircraftCheckOuts As Boolean
    Private m_blnSyncSchedule As Boolean
    Private m_blnSyncDispatch As Boolean
    Private m_blnSyncDispatchWithZensaLio As Boolean
    Private m_intScheduleSyncDays As Integer
    Private m_intDispatchSyncDays As Integer
    Private m_intSyncInterval As Integer
    Private m_strSyncStartTime As String
    Private m_strSyncEndTime As String
    Private ReadOnly m_objTickLock As New Object

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'UserService overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' More than one NT Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object. For example,
        '
        '   ServicesToRun = New System.ServiceProcess.ServiceBase () {New Service1, New MySecondUserService}
        '
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ZensaLioSync}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tmrInterval = New System.Timers.Timer
        CType(Me.tmrInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'tmrInterval
        '
        Me.tmrInterval.Enabled = True
        Me.tmrInterval.Interval = 3000
        '
        'ZensaLioSync
        '
        Me.ServiceName = "ZensaLioSync"
        CType(Me.tmrInterval, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region
    Friend WithEvents tmrInterval As System.Timers.Timer

    Protected Overrides Sub OnStart(ByVal args() As String)
    End Sub

    Protected Overrides Sub OnStop()
    End Sub

    ''' <summary>
    ''' Settings are reread on every tick, so changes take effect without a restart. The first tick
    ''' comes 3 seconds after construction, and after that the interval comes from SyncInterval.
    ''' Elapsed runs on a thread-pool thread with AutoReset left on, so a tick that comes while the
    ''' last run still goes on is skipped rather than run beside it.
    ''' </summary>
    Private Sub tmrInterval_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrInterval.Elapsed
        Dim blnSucceeded As Boolean
        Dim blnSignedOn As Boolean
        Dim objWebUser As New JALRADOR.jalrador_Web_User
        Dim strScheduleEndDate As String
        Dim strScheduleStartDate As String

        If Not Threading.Monitor.TryEnter(m_objTickLock) Then Exit Sub
        Try

            m_objAppSettings = New IxreNix.dbo_AppSettings

            m_blnSyncPilots = m_objAppSettings.SyncPilots
            m_blnSyncAircraft = m_objAppSettings.SyncAircraft
            m_blnSyncAircraftMaintTimes = m_objAppSettings.SyncAircraftMaintTimes
            m_blnSyncPilotAircraftCheckOuts = m_objAppSettings.SyncPilotAircraftCheckOuts
            m_blnSyncSchedule = m_objAppSettings.SyncSchedule
            m_blnSyncDispatch = m_objAppSettings.SyncDispatch
            m_blnSyncDispatchWithZensaLio = m_objAppSettings.SyncDispatchWithZensaLio
            m_intSyncInterval = m_objAppSettings.SyncInterval
            ' SyncInterval is in minutes, so 5 gives 300000 ms. Zero or less makes the setter
            ' throw, and above 35791 the Integer product overflows. Either way the tick ends in
            ' the Catch and the old interval stays.
            Me.tmrInterval.Interval = m_intSyncInterval * 60000
            m_strSyncStartTime = m_objAppSettings.SyncStartTime
            m_strSyncEndTime = m_objAppSettings.SyncEndTime

            ' The window is today's date joined to the configured start and end times, with both
            ' ends inclusive, for example 06:00 to 22:00. A start later than the end never
            ' matches, and a time string CDate cannot parse throws and is logged.
            If Now >= CDate(Format(Now, "Short Date") & " " & m_strSyncStartTime) And Now <= CDate(Format(Now, "Short Date") & " " & m_strSyncEndTime) Then
                ' Login runs on every tick inside the window, and the new WebUserID is saved
                ' before any sync step.
                m_objAppSettings.WebUserID = objWebUser.Login(m_objAppSettings.SignOn, m_objAppSettings.Password)
                blnSignedOn = m_objAppSettings.WebUserID <> ""
                m_objAppSettings.SaveState()

                m_objELDELIX = New IxreNix.dboSync
                blnSucceeded = False


                If m_blnSyncPilots Then
                    If m_objELDELIX.ImportCustomersFromELDELIXToZensaLioPartial() Then   'Sync partially so only necessary customer information syncs
                        If m_objELDELIX.ImportCustomersFromZensaLioToELDELIXPartial() Then
                            blnSucceeded = True
                        End If
                    End If
                    If blnSucceeded Then
                        m_objAppSettings.LastCustomerSyncTime = CStr(Now)
                        m_objAppSettings.SaveState()
                    End If
                Else
                    blnSucceeded = True
                End If

                ' From here each step runs only if every earlier enabled step succeeded, and a
                ' disabled step leaves blnSucceeded as it was. Each success saves its own sync
                ' time at once, so a later failure keeps the earlier stamps.
                If m_blnSyncAircraft And blnSucceeded Then
                    If m_objELDELIX.ImportAircraftFromELDELIXToZensaLioPartial Then
                        m_objAppSettings.LastAircraftSyncTime = CStr(Now)
                        m_objAppSettings.SaveState()
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If

                If m_blnSyncAircraftMaintTimes And blnSucceeded Then
                    If m_objELDELIX.ImportAircraftMaintTimesFromZensaLioToELDELIX Then
                        m_objAppSettings.LastAircraftMaintSyncTime = CStr(Now)
                        m_objAppSettings.SaveState()
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If

                If m_blnSyncSchedule And blnSucceeded Then
                    strScheduleStartDate = Format(m_objAppSettings.LastScheduleSyncTime, "Short Date")
                    strScheduleEndDate = Format(DateAdd(DateInterval.Day, m_objAppSettings.ScheduleSyncDays, CDate(strScheduleStartDate)), "Short Date")
                    If m_objELDELIX.ImportScheduleFromZensaLioToTotalFBO Then
                        ' Stored as CStr(Now), so the text follows the machine's culture.
                        m_objAppSettings.LastScheduleSyncTime = CStr(Now)
                        m_objAppSettings.SaveState()
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If

                If m_blnSyncDispatch And blnSucceeded Then
                    strScheduleStartDate = Format(m_objAppSettings.LastDispatchSyncTime, "Short Date")
                    strScheduleEndDate = Format(DateAdd(DateInterval.Day, m_objAppSettings.DispatchSyncDays, CDate(strScheduleStartDate)), "Short Date")
                    If m_objELDELIX.ImportDispatchFromZensaLioToTotalFBO Then
                        m_objAppSettings.LastDispatchSyncTime = CStr(Now)
                        m_objAppSettings.SaveState()
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If

                If m_blnSyncPilotAircraftCheckOuts And blnSucceeded Then
                    If m_objELDELIX.ImportPilotCheckOutsFromELDELIXToZensaLioPartial Then
                        m_objAppSettings.LastAircraftCheckOut = CStr(Now)
                        m_objAppSettings.SaveState()
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If

                ' This direction records no sync time.
                If m_blnSyncDispatchWithZensaLio And blnSucceeded Then
                    If m_objELDELIX.ImportDispatchFromTotalFBOToZensaLio Then
                        blnSucceeded = True
                    Else
                        blnSucceeded = False
                    End If
                End If
            End If

        Catch ex As Exception
            ' Tags the source with this handler's name. The exception ends this tick only, and the
            ' timer keeps running for the next one.
            ex.Source = ex.Source & " :SyncService.tmrInterval_Elapsed"
            WriteToEventLog(ex)
        Finally
            ' The web user signed on by this tick is logged off whether the steps succeeded, failed
            ' or threw, before the next tick may run.
            Try
                If blnSignedOn Then objWebUser.Logoff(m_objAppSettings.WebUserID)
            Catch ex As Exception
                ex.Source = ex.Source & " :SyncService.tmrInterval_Elapsed"
                WriteToEventLog(ex)
            Finally
                Threading.Monitor.Exit(m_objTickLock)
            End Try
        End Try
    End Sub
End Class
