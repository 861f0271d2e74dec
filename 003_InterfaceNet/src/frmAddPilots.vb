' Dialog that records whether the user left with OK or Cancel in a flag the caller reads through
' Continue after the form closes. It shows the default cursor while open and sets a wait cursor on
' close.
Option Explicit On

Partial Public Class frmAddPilots

    ''' <summary>
    ''' Keeps its previous value, False unless set, when the form is closed without using either
    ''' button.
    ''' </summary>
    Private blnContinue As Boolean

    Public Property [Continue]() As Boolean
        Get
            [Continue] = blnContinue
        End Get
        Set(ByVal Value As Boolean)
            blnContinue = Value
        End Set
    End Property
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        blnContinue = False
        Me.Close()
    End Sub

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        blnContinue = True
        Me.Close()
    End Sub

    Private Sub frmAddPilots_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmAddPilots_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The wait cursor stays in place after the form closes, until other code changes it.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    End Sub
End Class
