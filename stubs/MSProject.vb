' Stand-in for the project-scheduling host's object model (Microsoft.Office.Interop.MSProject).
' It is not the host: it holds one project read from a plain-text file (see README.md), a view
' with filters, sort and selection, custom fields, links that refuse to close a loop, and a small
' critical-path calculation, so that the add-in's late-bound calls do their real work here.
Imports System.Globalization
Imports System.IO

Namespace Microsoft.Office.Interop.MSProject

    Public Class Application
        Public Property Top As Integer = 100
        Public Property Left As Integer = 100
        Public Property Width As Integer = 800
        Public Property Height As Integer = 600
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Projects As New List(Of Project)
        Public ReadOnly Property ActiveProject As Project
        Private mCalculation As Integer = 1
        Private ReadOnly mSelection As New List(Of Task)
        Private ReadOnly mFilters As New Dictionary(Of String, Filter)(StringComparer.OrdinalIgnoreCase)
        Private mSortKeys As String() = {"ID"}

        Public Property Calculation As Integer
            Get
                Return mCalculation
            End Get
            Set(value As Integer)
                mCalculation = value
                If value <> 0 AndAlso ActiveProject IsNot Nothing Then ActiveProject.Calculate()
            End Set
        End Property

        ' Reads a project file; the name must end in .mpp (the report is saved beside it under that name).
        Public Sub FileOpen(Name As String)
            If Not Name.EndsWith(".mpp", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("Not a project file: " & Name)
            _ActiveProject = Project.Load(Name, Me)
            Projects.Add(ActiveProject)
            FilterApply("All Tasks")
        End Sub

        ''' <summary>The selected rows; Nothing when the view shows none.</summary>
        Public ReadOnly Property ActiveSelection As Object
            Get
                If mSelection.Count = 0 Then Return New With {.Tasks = CType(Nothing, Tasks)}
                Return New With {.Tasks = New Tasks(mSelection)}
            End Get
        End Property

        Private Function ViewRows() As List(Of Task)
            Dim rows = ActiveProject.AllTasks.Where(Function(t) Not mFilters.ContainsKey(ActiveProject.CurrentFilter) OrElse mFilters(ActiveProject.CurrentFilter).Shows(t)).ToList()
            Return rows.OrderBy(Function(t) SortValue(t, mSortKeys(0))).ThenBy(Function(t) SortValue(t, mSortKeys(mSortKeys.Length - 1))).ThenBy(Function(t) t.ID).ToList()
        End Function

        Private Shared Function SortValue(t As Task, key As String) As Double
            Select Case key.ToLowerInvariant()
                Case "start" : Return t.Start.ToOADate()
                Case "finish" : Return t.Finish.ToOADate()
                Case Else : Return t.ID
            End Select
        End Function

        Public Sub SelectSheet()
            mSelection.Clear()
            mSelection.AddRange(ViewRows())
        End Sub

        Public Sub SelectBeginning()
            mSelection.Clear()
            mSelection.AddRange(ViewRows().Take(1))
        End Sub

        Public Sub SelectRow(Optional Row As Integer = 0)
            mSelection.Clear()
            mSelection.AddRange(ViewRows().Skip(Math.Max(Row - 1, 0)).Take(1))
        End Sub

        ''' <summary>
        ''' Does nothing: this view has no collapsed outline levels to expand, so every task that
        ''' passes the filter is already a row.
        ''' </summary>
        Public Sub OutlineShowAllTasks()
        End Sub

        Public Sub Sort(Optional Key1 As String = "ID", Optional Ascending1 As Boolean = True, Optional Key2 As String = Nothing, Optional Renumber As Boolean = False, Optional Outline As Boolean = True)
            ' Keeps only the keys: Ascending1, Renumber and Outline are ignored, so rows always
            ' sort ascending and IDs never change, unlike Project, and a key other than Start or
            ' Finish sorts by ID.
            mSortKeys = If(Key2 Is Nothing, {Key1}, {Key1, Key2})
        End Sub

        Public Sub FilterEdit(Name As String, Optional TaskFilter As Boolean = True, Optional Create As Boolean = False, Optional OverwriteExisting As Boolean = False,
                              Optional FieldName As String = "", Optional NewFieldName As String = "", Optional Test As String = "", Optional Value As String = "",
                              Optional Operation As String = "", Optional ShowInMenu As Boolean = False, Optional ShowSummaryTasks As Boolean = True)
            ' Operation, TaskFilter and ShowInMenu are ignored: criteria are always joined by And,
            ' and only the tests equals, does not equal and is greater than work, any other
            ' raising when the view is read, where Project also offers Or and more tests.
            If Create OrElse OverwriteExisting OrElse Not mFilters.ContainsKey(Name) Then mFilters(Name) = New Filter With {.Project = ActiveProject}
            Dim f = mFilters(Name)
            f.Criteria.Add({If(FieldName = "", NewFieldName, FieldName), Test.ToLowerInvariant(), Value})
            f.ShowSummaryTasks = ShowSummaryTasks
        End Sub

        Public Sub FilterApply(Name As String)
            ActiveProject.CurrentFilter = If(mFilters.ContainsKey(Name), Name, "All Tasks")
            mSelection.Clear()
        End Sub

        ''' <summary>Text1-30, Number1-20, Date1-10, Duration1-10; another name raises.</summary>
        Public Function FieldNameToFieldConstant(FieldName As String, Optional FieldType As Integer = 0) As Integer
            ' FieldType is ignored, and the number returned is the kind's place times 1000 plus n
            ' (Text5 gives 1005, Number3 gives 2003), not the host's field constant, so it only
            ' fits this stub's GetField and SetField.
            Dim id = Project.FieldID(FieldName)
            If id = 0 Then Throw New ArgumentException("The field name is not valid: " & FieldName)
            Return id
        End Function

        Public Function CustomFieldGetName(FieldID As Integer) As String
            Dim name As String = Nothing
            Return If(ActiveProject.CustomNames.TryGetValue(FieldID, name), name, "")
        End Function

        Public Sub CustomFieldSetFormula(FieldID As Integer, Formula As String)
            ActiveProject.Formulas(FieldID) = Formula
        End Sub

        ''' <summary>Attribute 1 applies the field's formula (a quoted literal) to every task; 0 keeps the values as data.</summary>
        Public Sub CustomFieldProperties(FieldID As Integer, Attribute As Integer, Optional SummaryCalc As Integer = 0, Optional GraphicalIndicators As Boolean = False, Optional Required As Boolean = False)
            Dim formula As String = Nothing
            If Attribute = 1 AndAlso ActiveProject.Formulas.TryGetValue(FieldID, formula) Then
                For Each t In ActiveProject.AllTasks
                    ' Only strips the quotes and copies the text; a formula that is not a literal
                    ' is stored as its own text, where Project would evaluate it.
                    t.SetField(FieldID, formula.Trim(""""c))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Calculates only the active project, where Project's CalculateAll covers every open
        ''' project.
        ''' </summary>
        Public Sub CalculateAll()
            ActiveProject.Calculate()
        End Sub

        Public Sub CalculateProject()
            ActiveProject.Calculate()
        End Sub
    End Class

    ''' <summary>A task filter: And criteria of field, test and value.</summary>
    Friend Class Filter
        Public Project As Project
        Public ShowSummaryTasks As Boolean = True
        Public ReadOnly Criteria As New List(Of String())

        Public Function Shows(t As Task) As Boolean
            If t.Summary AndAlso Not ShowSummaryTasks Then Return False
            Return Criteria.All(Function(c) Test(t.FieldText(c(0)), c(1), c(2)))
        End Function

        Private Shared Function Test(actual As String, how As String, wanted As String) As Boolean
            Select Case how
                Case "equals" : Return String.Equals(actual, wanted, StringComparison.OrdinalIgnoreCase)
                Case "does not equal" : Return Not String.Equals(actual, wanted, StringComparison.OrdinalIgnoreCase)
                Case "is greater than"
                    Dim a, b As Double
                    If Double.TryParse(actual, a) AndAlso Double.TryParse(wanted, b) Then Return a > b
                    Return String.CompareOrdinal(actual, wanted) > 0
                Case Else : Throw New ArgumentException("Unknown filter test: " & how)
            End Select
        End Function
    End Class

    Public Class Project
        Public Property Name As String
        Public Property Path As String
        Public Property CurrentFilter As String = "All Tasks"
        Public Property HoursPerDay As Double = 8
        Public Property ProjectStart As Date
        Public ReadOnly Property Tasks As New Tasks()
        Friend ReadOnly AllTasks As New List(Of Task)
        Friend ReadOnly CustomNames As New Dictionary(Of Integer, String)
        Friend ReadOnly Formulas As New Dictionary(Of Integer, String)
        Friend App As Application

        Friend Shared Function FieldID(name As String) As Integer
            Dim kinds = {"Text", "Number", "Date", "Duration"}
            Dim counts = {30, 20, 10, 10}
            For k = 0 To kinds.Length - 1
                Dim n As Integer
                If name.StartsWith(kinds(k), StringComparison.OrdinalIgnoreCase) AndAlso Integer.TryParse(name.Substring(kinds(k).Length), n) AndAlso n >= 1 AndAlso n <= counts(k) Then Return (k + 1) * 1000 + n
            Next
            Return 0
        End Function

        ''' <summary>Tab-separated: "Project Start", a date; a header of ID, Name, Duration, Predecessors,
        ''' Outline, Actual Start, Actual Finish, Deadline and custom fields ("Text2" or "Text2=custom name"); a row per task.</summary>
        Friend Shared Function Load(fileName As String, app As Application) As Project
            Dim p As New Project With {.App = app, .Name = System.IO.Path.GetFileName(fileName), .Path = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(fileName))}
            Dim lines = File.ReadAllLines(fileName).Where(Function(l) l.Trim() <> "" AndAlso Not l.StartsWith("#")).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
            p.ProjectStart = Date.Parse(lines(0)(1), CultureInfo.InvariantCulture)
            Dim fields = lines(1).Skip(8).Select(Function(h) h.Split("="c)).ToList()
            For Each f In fields.Where(Function(x) x.Length > 1)
                p.CustomNames(FieldID(f(0))) = f(1)
            Next
            For Each row In lines.Skip(2)
                Dim cell = Function(i As Integer) If(i < row.Length, row(i).Trim(), "")
                Dim t As New Task With {.Project = p, .ID = CInt(cell(0)), .UniqueID = CInt(cell(0)), .Name = cell(1), .Days = Val(cell(2)), .Outline = If(cell(4) = "", 1, CInt(cell(4)))}
                t.ActualStart = NAorDate(cell(5)) : t.ActualFinish = NAorDate(cell(6)) : t.Deadline = NAorDate(cell(7))
                For i = 0 To fields.Count - 1
                    If cell(8 + i) <> "" Then t.SetField(FieldID(fields(i)(0)), cell(8 + i))
                Next
                t.PredecessorText = cell(3)
                p.AllTasks.Add(t)
                p.Tasks.Add(t)
            Next
            For Each t In p.AllTasks
                For Each link In t.PredecessorText.Split(","c).Where(Function(x) x.Trim() <> "")
                    Dim m = System.Text.RegularExpressions.Regex.Match(link.Trim(), "^(\d+)(FS|SS|FF|SF)?([+-]\d+(\.\d+)?)?d?$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If Not m.Success Then Throw New FormatException("Bad predecessor: " & link)
                    Dim type = Array.IndexOf({"FF", "FS", "SF", "SS"}, If(m.Groups(2).Value = "", "FS", m.Groups(2).Value.ToUpperInvariant()))
                    t.TaskDependencies.Add(p.Tasks(CInt(m.Groups(1).Value)), type, If(m.Groups(3).Value = "", "0", m.Groups(3).Value))
                Next
            Next
            p.Calculate()
            Return p
        End Function

        Private Shared Function NAorDate(s As String) As Object
            If s = "" OrElse s.Equals("NA", StringComparison.OrdinalIgnoreCase) Then Return "NA"
            Return Date.Parse(s, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Dates count calendar days from ProjectStart with no working-time calendar, and start
        ''' constraints are not applied; only Actual Start fixes ES, and on the backward pass only
        ''' constraint type 7 and a deadline lower LF.
        ''' </summary>
        Friend Sub Calculate()
            ' Summary tasks take their children's span; the rest are ordered along the links.
            Dim work = AllTasks.Where(Function(t) Not t.Summary).ToList()
            Dim order As New List(Of Task)
            Dim seen As New HashSet(Of Task)
            Dim visit As Action(Of Task) = Sub(t)
                                               If Not seen.Add(t) Then Return
                                               For Each d In t.Links.Where(Function(l) l.To Is t)
                                                   visit(d.From)
                                               Next
                                               order.Add(t)
                                           End Sub
            work.ForEach(visit)
            Dim minutesPerDay = HoursPerDay * 60
            For Each t In order
                Dim es As Double = If(IsDate(t.ActualStart), (CDate(t.ActualStart) - ProjectStart).TotalDays, 0)
                If Not IsDate(t.ActualStart) Then
                    For Each d In t.Links.Where(Function(l) l.To Is t)
                        Dim lag = d.Lag / minutesPerDay
                        Dim f = d.From
                        es = Math.Max(es, Choose(d.Type + 1, f.EF + lag - t.Days, f.EF + lag, f.ES + lag - t.Days, f.ES + lag))
                    Next
                End If
                t.ES = es
                t.EF = If(IsDate(t.ActualFinish), (CDate(t.ActualFinish) - ProjectStart).TotalDays, es + t.Days)
            Next
            Dim projectEnd = If(work.Count = 0, 0, work.Max(Function(t) t.EF))
            For i = order.Count - 1 To 0 Step -1
                Dim t = order(i)
                Dim lf = projectEnd
                For Each d In t.Links.Where(Function(l) l.From Is t)
                    Dim lag = d.Lag / minutesPerDay
                    Dim s = d.To
                    lf = Math.Min(lf, Choose(d.Type + 1, s.LF - lag, s.LF - s.Days - lag, s.LF - lag + t.Days, s.LF - s.Days - lag + t.Days))
                Next
                If t.ConstraintType = 7 AndAlso IsDate(t.ConstraintDate) Then lf = Math.Min(lf, (CDate(t.ConstraintDate) - ProjectStart).TotalDays)
                If IsDate(t.Deadline) Then lf = Math.Min(lf, (CDate(t.Deadline) - ProjectStart).TotalDays)
                t.LF = lf
            Next
            For Each t In AllTasks.Where(Function(x) x.Summary)
                Dim kids = t.Children()
                t.ES = kids.Min(Function(k) k.ES) : t.EF = kids.Max(Function(k) k.EF) : t.LF = kids.Max(Function(k) k.LF)
            Next
        End Sub
    End Class

    ''' <summary>The project's tasks (by ID), a task's predecessors or successors, a selection.</summary>
    Public Class Tasks
        Implements IEnumerable
        Private ReadOnly mItems As List(Of Task)

        Public Sub New()
            mItems = New List(Of Task)
        End Sub

        Friend Sub New(items As IEnumerable(Of Task))
            mItems = items.ToList()
        End Sub

        Friend Sub Add(t As Task)
            mItems.Add(t)
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Task
            Get
                ' Looks up by task ID in every collection, so on a successor or selection list
                ' Item(1) gives the task with ID 1, not the first entry as in Project, and a task
                ' name raises on CInt.
                Dim t = mItems.FirstOrDefault(Function(x) x.ID = CInt(Index))
                If t Is Nothing Then Throw New ArgumentException("The argument value is not valid: no task " & Index.ToString())
                Return t
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.ToList().GetEnumerator()
        End Function
    End Class

    Public Class Task
        Public Property ID As Integer
        Public Property UniqueID As Integer
        Public Property Name As String
        Public Property ActualStart As Object = "NA"
        Public Property ActualFinish As Object = "NA"
        Public Property Deadline As Object = "NA"
        Public Property ConstraintDate As Object = "NA"
        Public ReadOnly Property TaskDependencies As TaskDependencies
        Friend Project As Project
        Friend Days As Double
        Friend Outline As Integer = 1
        Friend ES, EF, LF As Double
        Friend PredecessorText As String = ""
        Friend ReadOnly Links As New List(Of TaskDependency)
        Private ReadOnly mFields As New Dictionary(Of Integer, String)
        Private mConstraintType As Integer

        Public Sub New()
            TaskDependencies = New TaskDependencies(Me)
        End Sub

        ''' <summary>0 as soon as possible, 7 finish no later than; also takes "As Soon As Possible".</summary>
        Public Property ConstraintType As Object
            Get
                Return mConstraintType
            End Get
            Set(value As Object)
                ' Any text that is not a number becomes 0, whatever constraint it names.
                mConstraintType = If(TypeOf value Is String AndAlso Not IsNumeric(value), 0, CInt(value))
            End Set
        End Property

        Public ReadOnly Property Summary As Boolean
            Get
                Dim i = Project.AllTasks.IndexOf(Me)
                Return i + 1 < Project.AllTasks.Count AndAlso Project.AllTasks(i + 1).Outline > Outline
            End Get
        End Property

        Friend Function Children() As List(Of Task)
            Return Project.AllTasks.Skip(Project.AllTasks.IndexOf(Me) + 1).TakeWhile(Function(t) t.Outline > Outline).Where(Function(t) Not t.Summary).ToList()
        End Function

        Public ReadOnly Property Start As Date
            Get
                Return Project.ProjectStart.AddDays(ES)
            End Get
        End Property

        Public ReadOnly Property Finish As Date
            Get
                Return Project.ProjectStart.AddDays(EF)
            End Get
        End Property

        ''' <summary>Late finish less early finish, in minutes.</summary>
        Public ReadOnly Property TotalSlack As Double
            Get
                Return Math.Round((LF - EF) * Project.HoursPerDay * 60)
            End Get
        End Property

        Public ReadOnly Property PredecessorTasks As Tasks
            Get
                Return New Tasks(Links.Where(Function(l) l.To Is Me).Select(Function(l) l.From))
            End Get
        End Property

        Public ReadOnly Property SuccessorTasks As Tasks
            Get
                Return New Tasks(Links.Where(Function(l) l.From Is Me).Select(Function(l) l.To))
            End Get
        End Property

        ''' <summary>As "2,3SS+1d".</summary>
        Public ReadOnly Property Predecessors As String
            Get
                Return String.Join(",", Links.Where(Function(l) l.To Is Me).Select(Function(l) l.From.ID & If(l.Type = 1 AndAlso l.Lag = 0, "", {"FF", "FS", "SF", "SS"}(l.Type)) &
                    If(l.Lag = 0, "", If(l.Lag > 0, "+", "") & (l.Lag / 60 / Project.HoursPerDay) & "d")))
            End Get
        End Property

        Public Function GetField(FieldID As Integer) As String
            Dim v As String = Nothing
            If mFields.TryGetValue(FieldID, v) Then Return v
            Return If(FieldID \ 1000 = 2, "0", If(FieldID \ 1000 = 3, "NA", ""))
        End Function

        Public Sub SetField(FieldID As Integer, Value As String)
            ' Stores any text under any ID unchecked, where Project parses the value for the
            ' field's type and rejects what does not fit.
            mFields(FieldID) = Value
        End Sub

        ''' <summary>A field's text by name, as filters read it.</summary>
        Friend Function FieldText(name As String) As String
            Select Case name.ToLowerInvariant()
                Case "actual finish" : Return If(IsDate(ActualFinish), CDate(ActualFinish).ToString("d"), "NA")
                Case "deadline" : Return If(IsDate(Deadline), CDate(Deadline).ToString("d"), "NA")
                Case "summary" : Return If(Summary, "Yes", "No")
                Case "name" : Return Name
                Case Else
                    Dim id = Project.FieldID(name)
                    If id = 0 Then Throw New ArgumentException("The field name is not valid: " & name)
                    Return GetField(id)
            End Select
        End Function
    End Class

    ''' <summary>The links in which a task is the predecessor or the successor.</summary>
    Public Class TaskDependencies
        Implements IEnumerable
        Private ReadOnly mTask As Task

        Friend Sub New(owner As Task)
            mTask = owner
        End Sub

        ''' <summary>Adds From -> this task; a link that would close a loop raises. A number lag is in days.</summary>
        Public Function Add(From As Task, Optional Type As Integer = 1, Optional Lag As Object = 0) As TaskDependency
            If From Is mTask OrElse Reaches(mTask, From) Then Throw New InvalidOperationException("This link would create a circular relationship.")
            ' Val keeps only the leading number, so a unit is dropped: "3h" and "3" both give 3
            ' days, 3 * 60 * 8 = 1440 minutes at 8 hours a day, where Project reads the unit.
            Dim d As New TaskDependency With {.From = From, .To = mTask, .Type = Type, .Lag = CDbl(Val(Lag)) * 60 * mTask.Project.HoursPerDay}
            mTask.Links.Add(d)
            From.Links.Add(d)
            d.Recalc()
            Return d
        End Function

        Private Shared Function Reaches(a As Task, b As Task) As Boolean
            Dim seen As New HashSet(Of Task)
            Dim todo As New Stack(Of Task)({a})
            While todo.Count > 0
                Dim t = todo.Pop()
                If t Is b Then Return True
                If seen.Add(t) Then
                    For Each s As Task In t.SuccessorTasks
                        todo.Push(s)
                    Next
                End If
            End While
            Return False
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mTask.Links.ToList().GetEnumerator()
        End Function
    End Class

    Public Class TaskDependency
        Public Property From As Task
        Public Property [To] As Task
        ''' <summary>0 FF, 1 FS, 2 SF, 3 SS.</summary>
        Public Property Type As Integer
        ''' <summary>Minutes.</summary>
        Public Property Lag As Double

        Public Sub Delete()
            From.Links.Remove(Me)
            [To].Links.Remove(Me)
            Recalc()
        End Sub

        Friend Sub Recalc()
            If From.Project.App IsNot Nothing AndAlso From.Project.App.Calculation <> 0 Then From.Project.Calculate()
        End Sub
    End Class
End Namespace
