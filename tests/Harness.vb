' Test harness: runs a test on a UI thread of its own, answers the dialogs the program opens
' (message boxes, input boxes, file and folder dialogs, modal forms) and keeps the text of each message box.
Imports System.Reflection
Imports System.Threading

Public Module UI
    ''' <summary>Texts of the message boxes shown during the current test, in order.</summary>
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Handled As New HashSet(Of Form)
    Private ReadOnly Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>The program's folder, where SOLLAZA.db and supporting_files live.</summary>
    Public ReadOnly Property Dir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    ''' <summary>Queues answers, used in order: a DialogResult for a message box; a String for an input box,
    ''' a file dialog (the path) or a folder dialog; an Action(Of Form) for the next modal form of the program.
    ''' A message box with no queued answer gets its first button (OK or Yes).</summary>
    Public Sub Answer(ParamArray items() As Object)
        For Each i In items : Answers.Enqueue(i) : Next
    End Sub

    ''' <summary>Starts from a new SOLLAZA.db made by the program's own schema, as a new install does.</summary>
    Public Sub FreshDb()
        SQLiteConnection.ClearAllPools()
        File.Delete(Path.Combine(Dir, "SOLLAZA.db"))
        Schema.Apply()
    End Sub

    Public Function Sql(query As String, ParamArray args() As Object) As DataTable
        Using con As New SQLiteConnection("Data Source=" & Path.Combine(Dir, "SOLLAZA.db") & ";Version=3;")
            con.Open()
            Using cmd As New SQLiteCommand(query, con)
                For i = 0 To args.Length - 1 : cmd.Parameters.AddWithValue("@p" & i, args(i)) : Next
                Dim dt As New DataTable
                dt.Load(cmd.ExecuteReader())
                Return dt
            End Using
        End Using
    End Function

    ''' <summary>A new folder of the test's own under the temp folder, or a sub-folder of that name in it (e.g. LOT).</summary>
    Public Function TempDir(Optional subFolder As String = "") As String
        Dim folder = Path.Combine(Path.GetTempPath(), "renverex-" & Guid.NewGuid().ToString("N"), subFolder)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>Writes text to a file of that name in a new temp folder and returns its path.</summary>
    Public Function TempFile(name As String, text As String) As String
        Dim file = Path.Combine(TempDir(), name)
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    ''' <summary>Brings a page of the form's TabControl1 forward, as a user does before using its controls.</summary>
    Public Function ShowTab(Of T As Form)(f As T, page As String) As T
        Dim tabs = C(Of TabControl)(f, "TabControl1")
        tabs.SelectedTab = tabs.TabPages(page)
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Where the Excel stand-in writes the workbooks the code shows to the user (Visible = True).</summary>
    Public ReadOnly Property ExcelShown As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ExcelOutput")
        End Get
    End Property

    ''' <summary>The newest file matching pattern written in folder since the given time; fails when there is none.</summary>
    Public Function Written(folder As String, pattern As String, since As DateTime) As String
        Dim found = New DirectoryInfo(folder).GetFiles(pattern).Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
        Assert.True(found IsNot Nothing, "no " & pattern & " written in " & folder)
        Return found.FullName
    End Function

    ''' <summary>Runs body on an STA thread of its own with a dialog watcher; rethrows what it threw.</summary>
    Public Sub Run(body As Action)
        Seen.Clear() : Answers.Clear() : Handled.Clear()
        ' Mono's file dialogs fall back to the Desktop folder, which every Windows profile has.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim err As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim watcher As New Windows.Forms.Timer With {.Interval = 50}
                                AddHandler watcher.Tick, Sub() Watch()
                                watcher.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    err = ex
                                End Try
                                watcher.Stop()
                                For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                    f.Dispose()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(TimeSpan.FromMinutes(1)) Then
            ' A UI thread stuck in a modal loop cannot be aborted under Mono: end the run rather than hang it.
            Console.Error.WriteLine("test body hung; dialogs: " & String.Join(" | ", Seen))
            Environment.Exit(1)
        End If
        If err IsNot Nothing Then Throw New Exception(err.Message & " (dialogs: " & String.Join(" | ", Seen) & ")", err)
    End Sub

    ''' <summary>Shows the form modeless, as the program does, and lets it load.</summary>
    Public Function Open(Of T As {Form, New})() As T
        Dim f As New T
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Finds a control of the form by name, at any depth.</summary>
    Public Function C(Of T As Control)(f As Control, name As String) As T
        Dim found = f.Controls.Find(name, True)
        If found.Length = 0 Then Throw New ArgumentException("no control " & name & " on " & f.Name)
        Return DirectCast(found(0), T)
    End Function

    Public Sub Click(f As Control, name As String)
        C(Of Button)(f, name).PerformClick()
        Application.DoEvents()
    End Sub

    Public Sub Type(f As Control, name As String, text As String)
        C(Of Control)(f, name).Text = text
    End Sub

    ''' <summary>Presses Enter in a control (raised through the control's own OnKeyDown).</summary>
    Public Sub PressEnter(box As Control)
        GetType(Control).GetMethod("OnKeyDown", Flags).Invoke(box, {New KeyEventArgs(Keys.Enter)})
        Application.DoEvents()
    End Sub

    ''' <summary>The last message box text that contains part, or Nothing.</summary>
    Public Function Said(part As String) As String
        Return Seen.LastOrDefault(Function(s) s.IndexOf(part, StringComparison.OrdinalIgnoreCase) >= 0)
    End Function

    Private busy As Boolean

    Private Sub Watch()
        If busy Then Return
        busy = True
        Try
            For Each f In Application.OpenForms.Cast(Of Form).ToList()
                If Not f.Modal OrElse Not f.Visible OrElse f.IsDisposed OrElse Handled.Contains(f) Then Continue For
                Handled.Add(f)
                Dim typeName = f.GetType().Name
                If typeName = "MessageBoxForm" Then
                    Seen.Add(CStr(f.GetType().GetField("msgbox_text", Flags).GetValue(f)))
                    Dim buttons = DirectCast(f.GetType().GetField("msgbox_buttons", Flags).GetValue(f), MessageBoxButtons)
                    If Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is DialogResult Then
                        f.DialogResult = DirectCast(Answers.Dequeue(), DialogResult)
                    Else
                        f.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK)
                    End If
                ElseIf typeName = "DialogForm" Then
                    Dim owner = f.GetType().GetField("owner", Flags).GetValue(f)
                    Dim answer = If(Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is String, CStr(Answers.Dequeue()), Nothing)
                    If answer Is Nothing Then
                        f.DialogResult = DialogResult.Cancel
                    ElseIf TypeOf owner Is FileDialog Then
                        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(owner), ComboBox).Text = answer
                        ' Clicked after this tick: the click may open a box of its own, which a later tick answers.
                        Dim save = DirectCast(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(owner), Button)
                        f.BeginInvoke(New Action(AddressOf save.PerformClick))
                    Else
                        GetType(FolderBrowserDialog).GetField("selectedPath", Flags).SetValue(owner, answer)
                        f.DialogResult = DialogResult.OK
                    End If
                ElseIf f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox)().Any() Then ' VB's InputBox
                    Seen.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                    Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                    Dim answer = If(Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is String, CStr(Answers.Dequeue()), Nothing)
                    If answer Is Nothing Then
                        f.DialogResult = DialogResult.Cancel
                    Else
                        box.Text = answer
                        f.DialogResult = DialogResult.OK
                    End If
                ElseIf Answers.Count > 0 AndAlso TypeOf Answers.Peek() Is Action(Of Form) Then
                    Dim act = DirectCast(Answers.Dequeue(), Action(Of Form))
                    f.BeginInvoke(Sub() act(f))
                End If
            Next
        Finally
            busy = False
        End Try
    End Sub
End Module

''' <summary>Reads back what the CUPS printer PDF printed: each job lands as a PDF in ~/PDF.</summary>
Friend Module Printed
    Public Function Text(pdf As String) As String
        Return Run("pdftotext", "-layout """ & pdf & """ -")
    End Function

    Public Function Pages(pdf As String) As Integer
        Return CInt(System.Text.RegularExpressions.Regex.Match(Run("pdfinfo", """" & pdf & """"), "Pages:\s+(\d+)").Groups(1).Value)
    End Function

    Public Function Images(pdf As String) As Integer
        Return Run("pdfimages", "-list """ & pdf & """").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length - 2
    End Function

    ''' <summary>The first PDF written since the given time whose text holds mark; waits up to 30 seconds for it.</summary>
    Public Function WaitFor(mark As String, since As DateTime) As String
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i = 1 To 60
            If Directory.Exists(folder) Then
                For Each pdf In Directory.GetFiles(folder, "*.pdf").Where(Function(p) File.GetLastWriteTime(p) >= since.AddSeconds(-1)).OrderBy(Function(p) File.GetLastWriteTime(p))
                    If Text(pdf).Contains(mark) Then Return pdf
                Next
            End If
            Threading.Thread.Sleep(500)
        Next
        Throw New Exception("nothing printed holding " & mark)
    End Function

    Private Function Run(exe As String, args As String) As String
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(exe, args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim out = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return out
        End Using
    End Function
End Module
