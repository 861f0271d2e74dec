''' <summary>
''' A form that lets the user choose which data sets to sync between Total FBO and ZensaLio, then
''' runs them. On load it copies global on/off settings into the checkboxes. The run button reads
''' those boxes and calls the matching import methods on one IxreNix.dboSync object, in a fixed
''' order, while a frmStatus window shows progress. After each step succeeds, its time goes into a
''' global, into g_objAppSettings (saved at once) and into that step's label. One success flag
''' chains the steps together.
''' </summary>
Public Class frmSync

#Region " Code Added by the Windows Form Designer "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Runs the checked steps in a fixed order: pilots, aircraft, maint times, check outs,
    ''' schedule, dispatch, dispatch with ZensaLio. Each later step runs only while blnSuccessFull
    ''' is True, so the first failure skips all remaining steps.
    ''' </summary>
    Private Sub cmdExecuteFullSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuteFullSync.Click
        Dim objSync As New IxreNix.dboSync
        ' The status window is shown non-modally. Its lblFunction text is set before each step,
        ' and the DoEvents call that follows repaints it, because the imports run on the UI
        ' thread.
        Dim objStatus As New frmStatus
        Dim blnNoErrors As Boolean

        blnNoErrors = False
        ' Off while the steps run, so a click let through by DoEvents starts no second sync.
        cmdExecuteFullSync.Enabled = False
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The flag starts False. The customer block either sets it from its result or, when
            ' unchecked, forces it True so that the later steps may run.
            Dim blnSuccessFull As Boolean = False

            objStatus.Show()

            If chkSync0.Checked Then

                objStatus.lblFunction.Text = "Importing Customer From Total FBO To ZensaLio..."
                Application.DoEvents()

                ' The customer step runs in both directions. The ZensaLio-to-Total FBO import runs
                ' only if the first direction returned True, and the flag becomes True only when
                ' both did.
                If objSync.ImportCustomersFromELDELIXToZensaLioPartial Then

                    objStatus.lblFunction.Text = "Importing Customer From ZensaLio To Total FBO..."
                    Application.DoEvents()

                    If objSync.ImportCustomersFromZensaLioToELDELIXPartial Then

                        blnSuccessFull = True

                    End If

                End If

                ' The time is stamped only when both directions succeed. If either fails, the
                ' previous time stays in the settings and in lblSync0.
                If blnSuccessFull = True Then

                    g_varLastCustomerSyncTime = Now
                    ' SaveState is called right after each step, so the times of finished steps
                    ' are kept even if a later step fails or throws.
                    g_objAppSettings.LastCustomerSyncTime = g_varLastCustomerSyncTime
                    g_objAppSettings.SaveState()

                    ' The Date value is converted implicitly to text for the label.
                    Me.lblSync0.Text = g_varLastCustomerSyncTime

                End If
            Else

                blnSuccessFull = True

            End If

            ' Every later step keeps this pattern. An unchecked step leaves the flag unchanged,
            ' and a checked step runs only while the flag is True and then sets the flag to its
            ' own result. For example, with boxes 0 and 1 checked and the aircraft import
            ' returning False, every checked step after it is skipped and the error text is shown.
            ' If box 1 were unchecked, the True from the customer step would carry through
            ' instead.
            If Me.chkSync1.Checked And blnSuccessFull Then

                objStatus.lblFunction.Text = "Importing Aircraft From Total FBO To ZensaLio..."
                Application.DoEvents()
                If objSync.ImportAircraftFromELDELIXToZensaLioPartial Then

                    g_varLastAircraftSyncTime = Now
                    g_objAppSettings.LastAircraftSyncTime = g_varLastAircraftSyncTime
                    g_objAppSettings.SaveState()

                    Me.lblSync1.Text = g_varLastAircraftSyncTime

                    blnSuccessFull = True

                Else

                    blnSuccessFull = False

                End If

            End If

            ' This step runs from ZensaLio to ELDELIX, the opposite direction to the aircraft
            ' import before it.
            If Me.chkSync6.Checked = True And blnSuccessFull Then

                objStatus.lblFunction.Text = "Importing Aircraft Maint Times from ZensaLio to ELDELIX..."
                Application.DoEvents()
                If objSync.ImportAircraftMaintTimesFromZensaLioToELDELIX Then

                    g_varLastAircraftMaintSyncTime = Now
                    g_objAppSettings.LastAircraftMaintSyncTime = g_varLastAircraftMaintSyncTime
                    g_objAppSettings.SaveState()

                    Me.lblSync6.Text = g_varLastAircraftMaintSyncTime

                    blnSuccessFull = True

                Else

                    blnSuccessFull = False

                End If

            End If

            If Me.chkSync4.Checked = True And blnSuccessFull Then

                objStatus.lblFunction.Text = "Importing Pilot Check Outs From Total FBO To ZensaLio..."
                Application.DoEvents()
                If objSync.ImportPilotCheckOutsFromELDELIXToZensaLioPartial Then

                    g_varLastAircraftCheckOut = Now
                    g_objAppSettings.LastAircraftCheckOut = g_varLastAircraftCheckOut
                    g_objAppSettings.SaveState()

                    Me.lblSync4.Text = g_varLastAircraftCheckOut

                    blnSuccessFull = True

                Else

                    blnSuccessFull = False

                End If
            End If

            ' g_blnSPControlsSchedule picks the direction. Both branches write the same
            ' LastScheduleSyncTime and lblSync2, so the saved time does not record which direction
            ' ran.
            If Me.chkSync2.Checked And blnSuccessFull Then

                'IF ZENSALIO CONTROLS THE SCHEDULE DATABASE
                If g_blnSPControlsSchedule Then

                    objStatus.lblFunction.Text = "Importing Schedule From ZensaLio To Total FBO..."
                    Application.DoEvents()
                    'Import schedule from ZensaLio to Total FBO
                    If objSync.ImportScheduleFromZensaLioToTotalFBO Then

                        g_varLastScheduleSyncTime = Now
                        g_objAppSettings.LastScheduleSyncTime = g_varLastScheduleSyncTime
                        g_objAppSettings.SaveState()

                        Me.lblSync2.Text = g_varLastScheduleSyncTime

                        blnSuccessFull = True

                    Else

                        blnSuccessFull = False

                    End If

                    'TOTAL FBO CONTROLS THE SCHEDULE DATABASE
                Else
                    objStatus.lblFunction.Text = "Importing Schedule From Total FBO to ZensaLio..."
                    Application.DoEvents()
                    If objSync.ImportScheduleFromTotalFBOToZensaLio Then

                        g_varLastScheduleSyncTime = Now
                        g_objAppSettings.LastScheduleSyncTime = g_varLastScheduleSyncTime
                        g_objAppSettings.SaveState()

                        Me.lblSync2.Text = g_varLastScheduleSyncTime

                        blnSuccessFull = True

                    Else

                        blnSuccessFull = False

                    End If

                End If

            End If

            If chkSync3.Checked = True And blnSuccessFull Then

                objStatus.lblFunction.Text = "Importing Dispatch From ZensaLio To Total FBO..."
                Application.DoEvents()
                If objSync.ImportDispatchFromZensaLioToTotalFBO Then

                    g_varLastDispatchSyncTime = Now
                    g_objAppSettings.LastDispatchSyncTime = g_varLastDispatchSyncTime
                    g_objAppSettings.SaveState()

                    Me.lblSync3.Text = g_varLastDispatchSyncTime

                    blnSuccessFull = True

                Else

                    blnSuccessFull = False

                End If

            End If

            ' This last step records no time and updates no label. Its result only affects the
            ' final message.
            If chkSync5.Checked = True And blnSuccessFull Then

                objStatus.lblFunction.Text = "Importing Dispatch From Total FBO To ZensaLio..."
                Application.DoEvents()

                If objSync.ImportDispatchFromTotalFBOToZensaLio Then

                    blnSuccessFull = True

                Else

                    blnSuccessFull = False

                End If

            End If

            Cursor.Current = Cursors.Default

            ' A False flag here means some checked step returned False, because any failure stops
            ' the chain. If no box is checked, the flag stays True and success is reported.
            If blnSuccessFull = True Then

                objStatus.lblFunction.Text = "Sync Successfull..."

            Else

                objStatus.lblFunction.Text = "There has been an error, please try again..."

            End If

            ' The Ok button appears only when the run ends without an exception, so the user can
            ' dismiss the status window.
            objStatus.cmdOk.Visible = True

        Catch ex As Exception
            ' The handler name is appended to Source before HandleError receives the exception.
            ex.Source = ex.Source & " :frmSetup.cmdExecuteFullSync"
            ' On an exception the status window is closed and a message box reports the error
            ' instead. Steps that finished before the exception keep their saved times.
            objStatus.Close()
            HandleError(ex)
            MsgBox("The following error has occured:" & ex.Message, MsgBoxStyle.Critical, "ELDELIX Connect")
        Finally
            ' The button is re-enabled in every case: success, a step returning False, or an
            ' exception.
            cmdExecuteFullSync.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Sets each checkbox from its global setting; chkSync5 maps to g_blnSyncDispatchWithZensaLio
    ''' and chkSync6 to g_blnSyncAircraftMaintTimes.
    ''' </summary>
    Private Sub frmSync_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The boxes only take their starting state from the globals. Nothing here or in the run
        ' handler writes a changed box back, so unchecking one affects only the runs made while
        ' this form is open. chkSync0 follows g_blnSyncPilots, although its step imports
        ' customers.
        If g_blnSyncPilots = True Then

            Me.chkSync0.Checked = True

        Else

            Me.chkSync0.Checked = False

        End If

        If g_blnSyncAircraft = True Then

            Me.chkSync1.Checked = True

        Else

            Me.chkSync1.Checked = False

        End If

        If g_blnSyncAircraftMaintTimes = True Then

            Me.chkSync6.Checked = True

        Else

            Me.chkSync6.Checked = False

        End If

        If g_blnSyncPilotAircraftCheckOuts = True Then

            Me.chkSync4.Checked = True

        Else

            Me.chkSync4.Checked = False

        End If

        If g_blnSyncSchedule = True Then

            Me.chkSync2.Checked = True

        Else

            Me.chkSync2.Checked = False

        End If

        If g_blnSyncDispatch = True Then

            Me.chkSync3.Checked = True

        Else

            Me.chkSync3.Checked = False

        End If

        If g_blnSyncDispatchWithZensaLio = True Then

            Me.chkSync5.Checked = True

        Else

            Me.chkSync5.Checked = False

        End If

    End Sub

    ''' <summary>
    ''' Closes this form without changing any saved setting or sync time.
    ''' </summary>
    Private Sub cmdClose0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose0.Click
        Me.Close()
    End Sub
End Class
