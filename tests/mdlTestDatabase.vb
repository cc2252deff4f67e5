''' <summary>
''' Points the program's globals at the stand-in SQL Server that tests/run.sh starts for the tests, and
''' answers the program's message boxes as a user would.
''' </summary>
Friend Module mdlTestDatabase

    Friend Sub UseTestDatabase()
        g_strConnectionString = Environment.GetEnvironmentVariable("VRMS_CONNECTION_STRING")
    End Sub

    ''' <summary>
    ''' Runs actAction, answering each message box it shows with drAnswer; returns the texts shown.
    ''' </summary>
    Friend Function AnswerMessageBoxes(ByVal actAction As Action, Optional ByVal drAnswer As DialogResult = DialogResult.OK) As List(Of String)
        Dim lstTexts As New List(Of String)
        Using tmrAnswer As New Timer With {.Interval = 50}
            AddHandler tmrAnswer.Tick,
                Sub()
                    For Each frmBox As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If frmBox.GetType().Name <> "MessageBoxForm" OrElse Not frmBox.Visible Then Continue For
                        ' The text is the box's first non-empty string field.
                        lstTexts.Add((From fi In frmBox.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                      Where fi.FieldType Is GetType(String) AndAlso Not String.IsNullOrEmpty(CStr(fi.GetValue(frmBox)))
                                      Select CStr(fi.GetValue(frmBox))).FirstOrDefault())
                        frmBox.DialogResult = drAnswer
                    Next
                End Sub
            tmrAnswer.Start()
            actAction()
        End Using
        Return lstTexts
    End Function

End Module
