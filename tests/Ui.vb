<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on the one thread that owns the windows (My.Forms keeps its default instances
''' per thread), in a new working folder, with the main window shown as the program shows it.
''' Modal dialogs are answered in order by a timer that keeps ticking during their loops.
''' </summary>
Friend Module Ui
    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private lastAnswered As Form
    Private unexpected As String

    Sub New()
        Dim t As New Thread(Sub()
                                For Each a In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
    End Sub

    Public ReadOnly Property Main As formMain
        Get
            Return Global.Mods_setup_OIV_generator.My.MyProject.Forms.formMain
        End Get
    End Property

    ''' <summary>Runs body with a new main window in a new working folder, after prepare.</summary>
    Public Sub Run(body As Action(Of formMain), Optional prepare As Action = Nothing)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            work.Add(Sub()
                         Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                         Try
                             Dim folder = Path.Combine(Path.GetTempPath(), "oivtest-" & Guid.NewGuid().ToString("N"))
                             Directory.CreateDirectory(folder)
                             Directory.SetCurrentDirectory(folder)
                             answers.Clear()
                             unexpected = Nothing
                             AddHandler timer.Tick, AddressOf AnswerDialog
                             timer.Start()
                             If prepare IsNot Nothing Then prepare()
                             ' Mono raises Shown before the window manager has activated a window mapped
                             ' by Show, unless it is a process's first: map it and wait for that first, as
                             ' the program's own start gives it time to.
                             Dim xplat = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
                             Dim flags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic
                             Dim getActive = xplat.GetMethod("GetActive", flags)
                             xplat.GetMethod("SetVisible", flags).Invoke(Nothing, {Main.Handle, True, True})
                             Pump(Function() getActive.Invoke(Nothing, Nothing).Equals(Main.Handle))
                             Main.Show()
                             Pump(Function() Main.Text.Contains("(v"))
                             body(Main)
                             Assert.True(answers.Count = 0, answers.Count & " expected dialog(s) never opened")
                             Assert.True(unexpected Is Nothing, "unexpected dialog: " & unexpected)
                         Catch ex As Exception
                             failure = ex
                         Finally
                             timer.Dispose()
                             For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                 f.Close()
                                 f.Dispose()
                             Next
                             Pump(ms:=200)
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Reads the one package written in a results folder: its entries and its assembly.xml.</summary>
    Public Function ResultPackage() As (Entries As List(Of String), Xml As String)
        Dim oiv = Directory.GetFiles(".", "*.oiv", SearchOption.AllDirectories).Single(Function(p) p.Contains(" - Results "))
        Using zip = ZipFile.OpenRead(oiv)
            Return (zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).ToList(), New StreamReader(zip.GetEntry("assembly.xml").Open()).ReadToEnd())
        End Using
    End Function

    ''' <summary>Handles events until cond holds, or fails after ten seconds.</summary>
    Public Sub Pump(Optional cond As Func(Of Boolean) = Nothing, Optional ms As Integer = 10000)
        Dim until = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            If cond IsNot Nothing AndAlso cond() Then Return
            Thread.Sleep(10)
        Loop While Now < until
        Assert.True(cond Is Nothing, "condition not reached")
    End Sub

    ''' <summary>Queues answers for the next modal dialogs, one each, in order.</summary>
    Public Sub Answer(ParamArray acts() As Action(Of Form))
        For Each a In acts
            answers.Enqueue(a)
        Next
    End Sub

    Private Sub AnswerDialog(sender As Object, e As EventArgs)
        Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing OrElse dialog Is lastAnswered Then Return
        ' A dialog that is shown again, such as the colour dialog, is answered again once it was hidden.
        lastAnswered = dialog
        AddHandler dialog.VisibleChanged, Sub() If lastAnswered Is dialog AndAlso Not dialog.Visible Then lastAnswered = Nothing
        Try
            If answers.Count = 0 Then Throw New InvalidOperationException(dialog.Text)
            answers.Dequeue()(dialog)
        Catch ex As Exception
            unexpected = If(unexpected, ex.Message)
            dialog.Close()
        End Try
    End Sub

    ''' <summary>Presses the button of a dialog whose caption is text.</summary>
    Public Function Press(text As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    ''' <summary>Types value into the dialog's first text box, then presses button.</summary>
    Public Function Type(value As String, Optional button As String = "OK") As Action(Of Form)
        Return Sub(f)
                   Find(Of TextBox)(f, Function(t) True).Text = value
                   Press(button)(f)
               End Sub
    End Function

    ''' <summary>Picks files in a file dialog: types their quoted paths as the name, then opens.</summary>
    Public Function Pick(ParamArray paths() As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = If(paths.Length = 1, paths(0), String.Join(" ", paths.Select(Function(p) """" & p & """")))
                   Press("Open")(f)
               End Sub
    End Function

    ''' <summary>Chooses the base colour c in a colour dialog, then presses OK.</summary>
    Public Function Swatch(c As Color) As Action(Of Form)
        Dim flags = Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Return Sub(f)
                   Dim swatchControl = Find(Of Control)(f, Function(x) x.GetType().Name = "SmallColorControl" AndAlso x.GetType().GetProperty("InternalColor", flags).GetValue(x).ToArgb() = c.ToArgb())
                   GetType(Control).GetMethod("OnClick", flags).Invoke(swatchControl, {EventArgs.Empty})
                   Press("OK")(f)
               End Sub
    End Function

    ''' <summary>Drops files and folders on target as the window manager hands them on.</summary>
    Public Sub Drop(target As Control, ParamArray paths() As String)
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onDragDrop.Invoke(target, {New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>Clicks a control that has no PerformClick, such as a picture or a label.</summary>
    Public Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs xdotool on the X server of the window, as the keyboard of a user.</summary>
    Public Sub Xdo(args As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>Writes a file and its folders under the working folder; returns its full path.</summary>
    Public Function MakeFile(name As String, Optional text As String = "x") As String
        Dim full = Path.Combine(Directory.GetCurrentDirectory(), name)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllText(full, text)
        Return full
    End Function

    Public Function Find(Of T As Control)(parent As Control, match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            Dim hit = TryCast(c, T)
            If hit IsNot Nothing AndAlso match(hit) Then Return hit
            hit = Find(c, match)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function
End Module
