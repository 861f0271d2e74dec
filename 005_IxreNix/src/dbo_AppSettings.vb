Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' The settings InterfaceNet and SyncService share, kept in one XML state file. New reads the file
''' and SaveState writes it back; a value the file does not hold keeps the default given here. The
''' file is named by the appSettings entry StateFile in the program's .config, else it lies under
''' the common application data folder.
''' </summary>
Public Class dbo_AppSettings

    'ZensaLio sign on
    Public SignOn As String = ""
    Public Password As String = ""
    Public WebUserID As String = ""

    'ELDELIX SQL Server sign on
    Public MachineName As String = ""
    Public ELDELIXSignOn As String = ""
    Public ELDELIXPassword As String = ""
    Public ELDELIXDatabase As String = ""
    Public ELDELIXConnectionString As String = ""

    'Which side controls the data
    Public SPControlsContactInfo As Boolean
    Public SPControlsLicenseRatings As Boolean
    Public SPControlsMedicalBFRDates As Boolean
    Public SPControlsSchedule As Boolean

    'Last sync times
    Public LastCustomerSyncTime As String = ""
    Public LastAircraftSyncTime As String = ""
    Public LastAircraftMaintSyncTime As String = ""
    Public LastAircraftCheckOut As String = ""
    Public LastScheduleSyncTime As String = ""
    Public LastDispatchSyncTime As String = ""

    'Default sync steps, day counts, interval (minutes) and window
    Public SyncPilots As Boolean
    Public SyncAircraft As Boolean
    Public SyncAircraftMaintTimes As Boolean
    Public SyncPilotAircraftCheckOuts As Boolean
    Public SyncSchedule As Boolean
    Public SyncDispatch As Boolean
    Public SyncDispatchWithZensaLio As Boolean
    Public ScheduleSyncDays As Integer = 7
    Public DispatchSyncDays As Integer = 7
    Public SyncInterval As Integer = 5
    Public SyncStartTime As String = ""
    Public SyncEndTime As String = ""

    Public Sub New()
        Dim objState As XElement
        Dim objValue As XElement

        If File.Exists(StateFile) Then
            objState = XElement.Load(StateFile)
            For Each objField As FieldInfo In Me.GetType().GetFields()
                objValue = objState.Element(objField.Name)
                If objValue IsNot Nothing Then
                    objField.SetValue(Me, Convert.ChangeType(objValue.Value, objField.FieldType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
        End If
    End Sub

    Public Sub SaveState()
        Dim objState As New XElement("AppSettings")

        For Each objField As FieldInfo In Me.GetType().GetFields()
            objState.Add(New XElement(objField.Name, Convert.ToString(objField.GetValue(Me), Globalization.CultureInfo.InvariantCulture)))
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(StateFile))
        objState.Save(StateFile)
    End Sub

    Private Shared Function StateFile() As String
        StateFile = System.Configuration.ConfigurationManager.AppSettings("StateFile")
        If StateFile = "" Then
            StateFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ZensaLio", "ZensaLioSync.xml")
        End If
    End Function

End Class
