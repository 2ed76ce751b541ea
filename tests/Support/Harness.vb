Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Namespace DiagramEX.Tests

    ''' <summary>
    ''' Runs every WinForms call of the tests on one UI thread, starts the stand-in Excel with an add-in
    ''' on fresh settings, answers modal dialogs and records what is handed to the system opener.
    ''' </summary>
    Public Module Harness
        Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "dex-tests-" & Process.GetCurrentProcess().Id)
        Private ReadOnly OpenedLog As String = Path.Combine(Root, "opened.txt")
        Private Invoker As Control
        Private Host As ExcelHost.HostWindow
        Private ReadOnly OpenedList As New List(Of String)
        Private OpenedRead As Integer

        Sub New()
            ' Mono keeps user settings under XDG_CONFIG_HOME / XDG_DATA_HOME: a new folder is a new install.
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Root, "config"))
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Root, "data"))
            ' The product appends file names to AppDomain.BaseDirectory, which ends in "/" for ExcelHost.exe
            ' but not in the runner's test domain.
            Dim setup As AppDomainSetup = GetType(AppDomain).GetProperty("SetupInformationNoCopy", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(AppDomain.CurrentDomain)
            If Not setup.ApplicationBase.EndsWith("/") Then setup.ApplicationBase &= "/"
            Dim bin As String = Path.Combine(Root, "bin")
            Directory.CreateDirectory(bin)
            File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$*"" >> '" & OpenedLog & "'" & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
            Dim ready As New ManualResetEvent(False)
            Dim c As Control = Nothing ' the thread must not touch this module while its constructor runs
            Dim t As New Thread(Sub()
                                    Try ' without a display the tests then fail instead of waiting
                                        c = New Control()
                                        Dim h As IntPtr = c.Handle
                                    Finally
                                        ready.Set()
                                    End Try
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
            Invoker = c
            ' At the end of the run Excel closes (the add-in shuts down) and the UI thread ends, so
            ' nothing of WinForms is left to the finalizer when the runner unloads the domain.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                 Ui(Sub()
                                                                        If Host?.Visible Then Host.Close()
                                                                        Application.ExitThread()
                                                                    End Sub)
                                                                 Directory.Delete(Root, True)
                                                             End Sub
        End Sub

        ''' <summary>Runs action on the UI thread and rethrows what it throws.</summary>
        Public Sub Ui(action As Action)
            Dim err As Exception = Nothing
            Invoker.Invoke(Sub()
                               Try
                                   action()
                               Catch ex As Exception
                                   err = ex
                               End Try
                           End Sub)
            If err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(err).Throw()
        End Sub

        ''' <summary>
        ''' Starts the stand-in Excel with the 2003 or 2007 add-in as ExcelHost's Main does (first call only)
        ''' and waits until the pane is shown and its trial check has run.
        ''' </summary>
        Public Function StartExcel(version As String) As ExcelHost.HostWindow
            Ui(Sub()
                   If Host Is Nothing Then
                       Host = New ExcelHost.HostWindow(version)
                       Host.Show()
                   End If
               End Sub)
            Dim deadline As Date = Now.AddSeconds(15)
            Dim started As Boolean = False
            Do Until started Or Now > deadline
                Thread.Sleep(50)
                Ui(Sub()
                       Dim pane As DiagramEX.DEXUserControl = Host.AddIn.myTaskPanel
                       started = pane IsNot Nothing AndAlso pane.ToolStripFormula.Items("ToolStripLabelTrialStatus").Text <> "[fillin at runtime]"
                   End Sub)
            Loop
            Return Host
        End Function

        ''' <summary>
        ''' Runs action on the UI thread; each modal window opened meanwhile goes to the next answer, which
        ''' fills or clicks it and closes it (returning False leaves it to be closed with Cancel, or No).
        ''' An answer that throws has its dialog closed likewise and its exception thrown once the action is
        ''' done. Returns "caption | message" of each dialog in order.
        ''' </summary>
        Public Function Dialogs(action As Action, ParamArray answers() As Func(Of Form, Boolean)) As List(Of String)
            Dim seen As New List(Of String)
            Dim handled As New List(Of Form)
            Dim done As Boolean = False
            Dim failure As Exception = Nothing
            Dim arm As Action = Nothing
            arm = Sub()
                      Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                      AddHandler timer.Tick, Sub()
                                                 timer.Dispose()
                                                 If done Then Return
                                                 arm() ' a fresh timer, so a dialog opened by an answer is seen too
                                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                     If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                                                         handled.Add(f)
                                                         Dim text As Object = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                                         seen.Add(f.Text & " | " & text)
                                                         Dim answered As Boolean = False
                                                         Try
                                                             answered = seen.Count <= answers.Length AndAlso answers(seen.Count - 1)(f)
                                                         Catch ex As Exception
                                                             failure = If(failure, ex) ' thrown after the action, so no dialog is left open
                                                         End Try
                                                         If Not answered And Not f.IsDisposed Then
                                                             Dim buttons As Object = f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)?.GetValue(f)
                                                             f.DialogResult = If(Equals(buttons, MessageBoxButtons.YesNo), DialogResult.No, DialogResult.Cancel)
                                                         End If
                                                     End If
                                                 Next
                                             End Sub
                      timer.Start()
                  End Sub
            Ui(Sub()
                   arm()
                   Try
                       action()
                   Finally
                       done = True
                   End Try
               End Sub)
            If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
            Return seen
        End Function

        ''' <summary>What the product handed to the system opener (xdg-open), one entry a call.</summary>
        Public ReadOnly Property Opened As List(Of String)
            Get
                ' The opener runs as a child process: first let running children (up to 5 s) finish.
                Dim deadline As Date = Now.AddSeconds(5)
                Do While Now < deadline AndAlso Directory.GetDirectories("/proc/self/task").Any(Function(t) File.ReadAllText(t & "/children").Trim() <> "")
                    Thread.Sleep(20)
                Loop
                Dim lines() As String = If(File.Exists(OpenedLog), File.ReadAllLines(OpenedLog), New String() {})
                OpenedList.AddRange(lines.Skip(OpenedRead))
                OpenedRead = lines.Length
                Return OpenedList
            End Get
        End Property

        ''' <summary>Gives the cell on Sheet1 the formula and selects it, coming from another cell.</summary>
        Public Sub Show(address As String, formula As String)
            Ui(Sub()
                   Dim xl = Host.Application
                   xl.Worksheets(1).Activate()
                   xl.Range("Z50").Select()
                   xl.Range(address).Formula = formula
                   xl.Range(address).Select()
               End Sub)
        End Sub

        ''' <summary>Runs action with the culture named (none: as it is) on this and the UI thread.</summary>
        Public Sub InCulture(name As String, action As Action)
            Dim was = Thread.CurrentThread.CurrentCulture
            Dim culture = If(name = "", was, Globalization.CultureInfo.GetCultureInfo(name))
            Dim apply As Action(Of Globalization.CultureInfo) = Sub(c)
                                                                    Thread.CurrentThread.CurrentCulture = c
                                                                    Ui(Sub() Thread.CurrentThread.CurrentCulture = c)
                                                                End Sub
            apply(culture)
            Try
                action()
            Finally
                apply(was)
            End Try
        End Sub

        ''' <summary>An item of a tool strip inside c, reached through the drop-downs named before it.</summary>
        Public Function Tool(c As Control, strip As String, ParamArray names() As String) As ToolStripItem
            Dim items As ToolStripItemCollection = CType(c.Controls.Find(strip, True)(0), ToolStrip).Items
            Dim found As ToolStripItem = Nothing
            For Each n In names
                found = items(n)
                If TypeOf found Is ToolStripDropDownItem Then items = CType(found, ToolStripDropDownItem).DropDownItems
            Next
            Return found
        End Function

        ''' <summary>Clicks each button of the form whose Text is one of keys (space-separated), in order.</summary>
        Public Function Press(f As Form, keys As String) As Boolean
            For Each key In keys.Split(" "c)
                f.Controls.OfType(Of Button).First(Function(b) b.Text = key).PerformClick()
            Next
            Return True
        End Function
    End Module

End Namespace
