Imports IxreNix

''' <summary>
''' Forms and message boxes need a single-threaded apartment, so every test in this fixture runs on
''' an STA thread.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    ''' <summary>
    ''' Runs after each test and closes every open form, so Opened and MdiChildren in the next test
    ''' see only the windows that test opened.
    ''' </summary>
    <TearDown>
    Public Sub CloseWindows()
        CloseAll()
    End Sub

    <Test>
    Public Sub WithNoSettingsSetupOpensInsideMain()
        ' With the state file deleted, the main window shows exactly one frmSetup child, and its
        ' top menu holds only File and Daily Processing, in that order.
        ClearSettings()
        Dim objMain As InterfaceNet.mdiMain = StartMain()

        Assert.That(objMain.MdiChildren.OfType(Of InterfaceNet.frmSetup).Count, [Is].EqualTo(1))
        Assert.That(objMain.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text), [Is].EqualTo({"&File", "D&aily Processing"}))
    End Sub

    <Test>
    Public Sub WithSettingsItSignsOnAndLoadsTheSyncSettings()
        ' The saved WebUserID is overwritten with "stale". After start, the ID that a new
        ' dbo_AppSettings reads back must log off, so starting signed on again and saved a fresh
        ' ID.
        Dim objSettings As dbo_AppSettings = SaveSettings()
        objSettings.WebUserID = "stale"
        objSettings.SyncPilots = True
        objSettings.SaveState()
        Dim objMain As InterfaceNet.mdiMain = StartMain()

        Assert.That(objMain.MdiChildren, [Is].Empty)
        Assert.That(New JALRADOR.jalrador_Web_User().Logoff(New dbo_AppSettings().WebUserID), [Is].True)
        ' The first Daily Processing item opens frmSync. With SyncPilots saved as True, chkSync0
        ' starts checked and chkSync1 does not.
        objMain.Menu.MenuItems(1).MenuItems(0).PerformClick()
        Assert.That({Opened(Of InterfaceNet.frmSync).chkSync0.Checked, Opened(Of InterfaceNet.frmSync).chkSync1.Checked}, [Is].EqualTo({True, False}))
    End Sub

    <Test>
    Public Sub StartErrorsAreLoggedAndShownAndTheProgramStaysUp()
        SaveSettings()
        Dim strStateFile As String = Configuration.ConfigurationManager.AppSettings("StateFile")
        ' SaveSettings writes ScheduleSyncDays as 7, so this replacement leaves a non-numeric
        ' value that makes loading the settings at start fail.
        IO.File.WriteAllText(strStateFile, IO.File.ReadAllText(strStateFile).Replace("<ScheduleSyncDays>7<", "<ScheduleSyncDays>many<"))
        ' Counting lines first lets the later check prove that a new entry was written; a missing
        ' log counts as 0.
        Dim intLogged As Integer = If(IO.File.Exists(ErrorLog), IO.File.ReadAllLines(ErrorLog).Length, 0)
        Dim objMain As InterfaceNet.mdiMain = Nothing

        ' Answering presses OK on each message box and returns their texts. At least one must
        ' start with the error prefix, and the window must still be assigned and visible.
        Assert.That(Answering(DialogResult.OK, Sub() objMain = StartMain()), Has.Some.StartsWith("The following error has occured:"))
        Assert.That(IO.File.ReadAllLines(ErrorLog).Length, [Is].GreaterThan(intLogged))
        Assert.That(objMain.Visible, [Is].True)

        ' A wrong saved password signs on as nobody; the first sync step says so.
        CloseAll()
        ' Sync(0) starts its own main window, so the wrong password is read at that start, and
        ' step 0 reports that nobody is signed on.
        Dim objSettings As dbo_AppSettings = SaveSettings()
        objSettings.Password = "wrong"
        objSettings.SaveState()
        Assert.That(SyncTests.Sync(0), Has.Some.Contains("not signed on"))
    End Sub

    <Test>
    Public Sub FileExitClosesTheProgram()
        ClearSettings()
        Dim objMain As InterfaceNet.mdiMain = StartMain()
        ' This is the second File item; DoEvents lets the close finish before OpenForms is
        ' checked.
        objMain.Menu.MenuItems(0).MenuItems(1).PerformClick()
        Application.DoEvents()

        Assert.That(Application.OpenForms.OfType(Of InterfaceNet.mdiMain).Any(), [Is].False)
    End Sub

    <Test>
    Public Sub AddPilotsOkContinuesAndCancelDoesNot()
        ' Each pass opens a new frmAddPilots. Continue is True only after cmdOk, and either button
        ' hides the form.
        For Each strButton As String In {"cmdOk", "cmdCancel"}
            Dim objAdd As New InterfaceNet.frmAddPilots
            objAdd.Show()
            Click(objAdd, strButton)
            Assert.That({objAdd.Continue, objAdd.Visible}, [Is].EqualTo({strButton = "cmdOk", False}))
        Next
    End Sub

    <Test>
    Public Sub SavedSettingsAreReadByANewInstance()
        Dim objSettings As New dbo_AppSettings
        objSettings.SignOn = "pilot"
        objSettings.SPControlsSchedule = True
        objSettings.ScheduleSyncDays = 30
        objSettings.SaveState()

        ' A new instance reads what SaveState wrote. DispatchSyncDays was never set here and reads
        ' as 7.
        Dim objRead As New dbo_AppSettings
        Assert.That(objRead.SignOn, [Is].EqualTo("pilot"))
        Assert.That(objRead.SPControlsSchedule, [Is].True)
        Assert.That(objRead.ScheduleSyncDays, [Is].EqualTo(30))
        Assert.That(objRead.DispatchSyncDays, [Is].EqualTo(7))
    End Sub

End Class
