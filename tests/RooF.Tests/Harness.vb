' One X display, and My.Forms instances are per thread: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a database the test writes, a fresh main window shown on it as the
''' application framework shows it, and a person answering the modal dialogs.
''' </summary>
Module Harness
    Public ReadOnly Folder As String =
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ReportonoffPC")
    Public ReadOnly Setting As String = Path.Combine(Folder, "setting_db.txt")
    Public ReadOnly Said As New List(Of String)
    Private answering As Timer
    Private Const flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    ''' <summary>A closed session: pc_on, pc_off = pc_on + hours, spent_time = hours, device.</summary>
    Public Function Session(pc_on As Date, hours As Double, Optional device As String = "dev1") As Object()
        Return {pc_on, pc_on.AddHours(hours), hours, device}
    End Function

    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "roof-tests", Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>Writes the sessions with the program's schema, numbered from 1.</summary>
    Public Function WriteDb(file As String, ParamArray sessions As Object()()) As String
        Dim dt = func.Create_dataTable()
        For i = 0 To sessions.Length - 1
            dt.Rows.Add(sessions(i)(0), sessions(i)(1), i + 1, sessions(i)(3), 2, sessions(i)(2))
        Next
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        ds.WriteXml(file, XmlWriteMode.WriteSchema)
        Return file
    End Function

    ''' <summary>Points setting_db.txt at a new database of these sessions and shows main on it.</summary>
    Public Function Start(ParamArray sessions As Object()()) As main
        Dim db = WriteDb(Path.Combine(NewFolder(), "db_roof.onof"), sessions)
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Setting, db & vbCrLf)
        Return ShowMain()
    End Function

    ''' <summary>Drops this thread's default forms and shows a new main, as the program starts.</summary>
    Public Function ShowMain() As main
        Said.Clear()
        Forms.chart = Nothing
        Forms.preview = Nothing
        Forms.time_picker = Nothing
        Forms.main = Nothing
        Forms.main.Show()
        Application.DoEvents()
        Return Forms.main
    End Function

    ''' <summary>The database path that setting_db.txt names.</summary>
    Public Function Database() As String
        Return File.ReadAllText(Setting).Trim()
    End Function

    Public Function Rows(file As String) As DataRowCollection
        Dim ds As New DataSet
        ds.ReadXml(file, XmlReadMode.ReadSchema)
        Return ds.Tables(0).Rows
    End Function

    ''' <summary>The grid's cells as text, a row a line, cells split by "|".</summary>
    Public Function Grid(dg As DataGridView) As String()
        Return dg.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) $"{c.Value}"))).ToArray()
    End Function

    ''' <summary>
    ''' Answers the next modal dialogs in turn, as a person would: a button's text ("Yes", "No",
    ''' "Cancel", "OK"), or a path typed into a file or folder dialog before its OK, Open or Save
    ''' button. Said gets each message box's text. Start it just before the click that opens them.
    ''' </summary>
    Public Sub Answer(ParamArray replies As String())
        Dim queue As New Queue(Of String)(replies)
        Dim last As Form = Nothing
        answering?.Dispose()
        answering = New Timer With {.Interval = 100}
        AddHandler answering.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f IsNot last)
                If dialog Is Nothing OrElse queue.Count = 0 Then Return
                last = dialog
                Dim reply = queue.Dequeue()
                Said.Add(dialog.GetType().GetField("msgbox_text", flags)?.GetValue(dialog))
                Dim controls = AllControls(dialog)
                Dim press = {reply}
                If reply.Contains(Path.DirectorySeparatorChar) Then
                    For Each box In controls.Where(Function(c) c.GetType() Is GetType(ComboBox))
                        If CType(box, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then box.Text = reply
                    Next
                    ' Mono's folder tree does not select a path typed into it: set it on its dialog.
                    For Each tree In controls.OfType(Of TreeView)
                        CObj(tree.GetType().GetField("parentDialog", flags).GetValue(tree)).SelectedPath = reply
                    Next
                    press = {"OK", "Open", "Save"}
                End If
                controls.OfType(Of Button).First(Function(b) press.Contains(b.Text.Replace("&", ""))).PerformClick()
            End Sub
        answering.Start()
    End Sub

    ''' <summary>Raises an event as its source does, through the source's own non-public handler.</summary>
    Public Sub Raise(source As Object, handler As String, ParamArray args As Object())
        source.GetType().GetMethod(handler, flags).Invoke(source, args)
        Application.DoEvents()
    End Sub

    Private Function AllControls(parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(AllControls(c))
        Next
        Return all
    End Function
End Module
