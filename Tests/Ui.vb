Imports System.IO
Imports System.Reflection

''' <summary>Drives the forms as a user does: finds controls by name, clicks, answers message boxes.</summary>
Module Ui

    Friend ReadOnly ErrorLog As String = Path.Combine(Application.StartupPath, "ZensaLioErr.log")

    Friend Function Find(Of T As Control)(ByVal objForm As Control, ByVal strName As String) As T
        Return CType(objForm.Controls.Find(strName, True).Single(), T)
    End Function

    Friend Sub Click(ByVal objForm As Control, ByVal strButton As String)
        Find(Of Button)(objForm, strButton).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the action, answering each message box it opens with enmAnswer, and returns the text
    ''' each one showed.
    ''' </summary>
    Friend Function Answering(ByVal enmAnswer As DialogResult, ByVal objAction As Action) As List(Of String)
        Dim colSaid As New List(Of String)
        Using objTimer As New Timer With {.Interval = 50}
            AddHandler objTimer.Tick, Sub()
                                          For Each objForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                              colSaid.Add(String.Join(" ", objForm.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(objForm)))))
                                              objForm.DialogResult = enmAnswer
                                          Next
                                      End Sub
            objTimer.Start()
            objAction()
        End Using
        Return colSaid
    End Function

    ''' <summary>The open window of a type, as the program left it.</summary>
    Friend Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

End Module
