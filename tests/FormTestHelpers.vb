' Helpers the window tests share: reaching a form's private members and clicking through its menus, buttons and message boxes.
Imports System.Reflection

Friend Module FormTestHelpers

    Friend Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Friend Function GetMember(ByVal target As Object, ByVal name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Flags)
        If field IsNot Nothing Then Return field.GetValue(target)
        ' WithEvents fields are properties.
        Return target.GetType().GetProperty(name, Flags).GetValue(target, Nothing)
    End Function

    Friend Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ''' <summary>
    ''' Calls a Click or CheckedChanged handler as the control would.
    ''' </summary>
    Friend Sub Click(ByVal form As Object, ByVal handler As String, Optional ByVal sender As Object = Nothing)
        Run(form, handler, sender, EventArgs.Empty)
    End Sub

    Friend Function Cell(ByVal form As Object, ByVal array As String, ByVal row As Integer, ByVal col As Integer) As BJCAShared.IndexedTextBox
        Return CType(CType(GetMember(form, array), Array).GetValue(row, col), BJCAShared.IndexedTextBox)
    End Function

    ''' <summary>
    ''' Clicks the main window's Calculate Now and returns the results window it opened.
    ''' </summary>
    Friend Function CalculateNow(ByVal main As BJCAMainForm) As BJCAResultsForm
        Dim before As Integer = Application.OpenForms.Count
        CType(GetMember(main, "CalcNowMenuItem"), MenuItem).PerformClick()
        Assert.Equal(before + 1, Application.OpenForms.Count)
        Return CType(Application.OpenForms(Application.OpenForms.Count - 1), BJCAResultsForm)
    End Function

    ''' <summary>
    ''' Runs action, closing the message box it shows with answer. True when a box was shown.
    ''' </summary>
    Friend Function Answering(ByVal answer As DialogResult, ByVal action As Action) As Boolean
        Dim answered As Boolean = False
        Dim answerer As New Timer With {.Interval = 50}
        AddHandler answerer.Tick, Sub()
                                      For Each shown As Form In Application.OpenForms
                                          If shown.Modal Then
                                              answerer.Stop()
                                              shown.DialogResult = answer
                                              answered = True
                                              Exit For
                                          End If
                                      Next
                                  End Sub
        answerer.Start()
        Try
            action()
        Finally
            answerer.Dispose()
        End Try
        Return answered
    End Function

End Module
