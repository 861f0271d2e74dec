Imports System.IO
Imports System.Reflection

''' <summary>Drives the forms as a user does: finds controls by name, clicks, answers message boxes.</summary>
Module Ui

    Friend ReadOnly ErrorLog As String = Path.Combine(Application.StartupPath, "ZensaLioErr.log")

    Friend Function Find(Of T As Control)(ByVal objForm As Control, ByVal strName As String) As T
        Return CType(objForm.Controls.Find(strName, True).Single(), T)
    End Function

    ''' <summary>Brings the button's tab to the front, as a user would, and clicks it.</summary>
    Friend Sub Click(ByVal objForm As Control, ByVal strButton As String)
        Dim objButton As Button = Find(Of Button)(objForm, strButton)
        Dim objParent As Control = objButton.Parent
        While objParent IsNot Nothing
            If TypeOf objParent Is TabPage Then CType(objParent.Parent, TabControl).SelectedTab = objParent
            objParent = objParent.Parent
        End While
        Application.DoEvents()
        objButton.PerformClick()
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

    Friend Sub CloseAll()
        For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            objForm.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Starts InterfaceNet's main window, as the program starts it.</summary>
    Friend Function StartMain() As InterfaceNet.mdiMain
        Dim objMain As New InterfaceNet.mdiMain
        objMain.Show()
        Application.DoEvents()
        Return objMain
    End Function

    ''' <summary>The open window of a type, as the program left it.</summary>
    Friend Function Opened(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

End Module
