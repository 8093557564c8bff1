' Does the host's part and no more: opens the project file named on the command line (Sample.mpp
' beside this program by default, or none with --no-project) in the host stand-in, connects the
' add-in's AddinModule as the framework would, runs the command that opens the tool and then prints
' the tasks as the host's view shows them, with the custom fields that hold a value.
Imports MSProject = Microsoft.Office.Interop.MSProject

Module Host
    Sub Main(args As String())
        Dim app As New MSProject.Application
        Dim sFile As String = If(args.Length > 0, args(0), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Sample.mpp"))
        If sFile <> "--no-project" Then app.FileOpen(sFile)

        Dim oModule As New NetworkTrace2020.AddinModule With {.HostApplication = app}
        oModule.NetworkTraceButton_Click(Nothing, EventArgs.Empty)
        If app.ActiveProject Is Nothing Then Exit Sub

        Dim fields = {"Text", "Number", "Date", "Duration"}.SelectMany(Function(k) Enumerable.Range(1, 30).Select(Function(i) k & i)).
                        Where(Function(f) IsValidField(app, f)).ToList()
        Console.WriteLine("ID" & vbTab & "Name" & vbTab & "Start" & vbTab & "Finish" & vbTab & "Fields")
        For Each t As MSProject.Task In app.ActiveProject.Tasks
            Dim values = fields.Where(Function(f) Not {"", "0", "NA"}.Contains(t.GetField(app.FieldNameToFieldConstant(f)))).
                                Select(Function(f) f & "=" & t.GetField(app.FieldNameToFieldConstant(f)))
            Console.WriteLine(t.ID & vbTab & t.Name & vbTab & t.Start.ToString("d") & vbTab & t.Finish.ToString("d") & vbTab & String.Join(" ", values))
        Next
    End Sub

    Private Function IsValidField(app As MSProject.Application, sField As String) As Boolean
        Try
            app.FieldNameToFieldConstant(sField)
            Return True
        Catch ex As ArgumentException
            Return False
        End Try
    End Function
End Module
