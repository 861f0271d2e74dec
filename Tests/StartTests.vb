Imports IxreNix

<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests

    <SetUp>
    Public Sub ClearState()
        ClearSettings()
    End Sub

    <Test>
    Public Sub WithNoSettingsSetupOpensInsideMain()
        Using objMain As New InterfaceNet.mdiMain
            objMain.Show()
            Application.DoEvents()

            Assert.That(objMain.MdiChildren.OfType(Of InterfaceNet.frmSetup).Count, [Is].EqualTo(1))
        End Using
    End Sub

    <Test>
    Public Sub SavedSettingsAreReadByANewInstance()
        Dim objSettings As New dbo_AppSettings
        objSettings.SignOn = "pilot"
        objSettings.SPControlsSchedule = True
        objSettings.ScheduleSyncDays = 30
        objSettings.SaveState()

        Dim objRead As New dbo_AppSettings
        Assert.That(objRead.SignOn, [Is].EqualTo("pilot"))
        Assert.That(objRead.SPControlsSchedule, [Is].True)
        Assert.That(objRead.ScheduleSyncDays, [Is].EqualTo(30))
        Assert.That(objRead.DispatchSyncDays, [Is].EqualTo(7))
    End Sub

End Class
