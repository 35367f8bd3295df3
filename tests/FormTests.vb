''' <summary>
''' Each job of the program, driven through its own forms as a user drives them: controls found by
''' name, boxes checked, buttons clicked. Each test runs on a thread of its own, so that it gets
''' fresh default form instances, as the program does at its start.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' The current process ID as text, since RowsOf compares it against grid cells read with CStr.
    ''' </summary>
    Private Shared ReadOnly ThisPid As String = Process.GetCurrentProcess().Id.ToString()

    <Fact>
    Public Sub StartShowsTheSplashThenTheMainWindow()
        ' Each of these locals is shared between the test thread, the watcher thread and the UI
        ' worker thread.
        Dim sawSplash As Boolean
        Dim splashText As String = ""
        Dim mainText As String = ""
        Dim tabs As String = ""
        ' This starts as True, so the final Assert.False passes only if the timer really read the
        ' Attach button.
        Dim attachEnabled As Boolean = True
        Dim finished As Boolean
        ' The splash lives on a thread of its own while the main window is made, so it is looked
        ' for from another thread.
        Dim watcher As New Threading.Thread(
            Sub()
                ' The watcher polls every 5 ms. It stops once it has seen a visible splash, or
                ' once the UI run has ended without one.
                Do
                    Try
                        Dim shown As splash = Application.OpenForms.OfType(Of splash)().FirstOrDefault()
                        If shown IsNot Nothing AndAlso shown.Visible Then
                            splashText = shown.Label1.Text & "|" & shown.Label2.Text
                            sawSplash = True
                        End If
                    Catch ex As InvalidOperationException
                        ' The list of open forms changed while it was read.
                    End Try
                    Threading.Thread.Sleep(5)
                Loop Until sawSplash OrElse finished
            End Sub)
        watcher.IsBackground = True
        watcher.Start()
        RunOnUiThread(
            Sub()
                ' This timer runs on the UI worker thread while the entry point's message loop is
                ' running. Every 20 ms it checks whether the main window is up.
                Dim timer As New Timer With {.Interval = 20}
                AddHandler timer.Tick,
                    Sub()
                        Dim main As Form1 = Application.OpenForms.OfType(Of Form1)().FirstOrDefault()
                        ' The check waits until no splash form is open any more, so the main
                        ' window is read only once it is the only window left.
                        If main Is Nothing OrElse Not main.Visible OrElse Application.OpenForms.OfType(Of splash)().Any() Then Return
                        timer.Stop()
                        mainText = main.Text
                        tabs = main.TabControl1.TabPages(0).Text & "|" & main.TabControl1.TabPages(1).Text
                        attachEnabled = main.Button3.Enabled
                        ' Closing the main window is what lets the entry point's Invoke below
                        ' return. If this is never reached, RunOnUiThread fails after its
                        ' one-minute join.
                        main.Close()
                    End Sub
                timer.Start()
                ' This starts the program's entry point with an empty argument array, as a launch
                ' with no command line.
                GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
            End Sub)
        ' Setting this only after the UI run ends lets the watcher loop stop even if it never saw
        ' the splash, so the Join cannot hang.
        finished = True
        watcher.Join()

        Assert.True(sawSplash)
        Assert.Equal("IO Connection Analysis|Loading Components......", splashText)
        Assert.Equal("IO Connection Analysis", mainText)
        Assert.Equal("Inbound\Outbound [all traffic]|Filtered Data [only remote traffic]", tabs)
        Assert.False(attachEnabled)
    End Sub

    <Fact>
    Public Sub AcquireDataShowsTheNotificationThenListsTheConnections()
        ' The loopback pair gives this process connections on a known port, which RowsOf then
        ' picks out of the grids.
        Using connection As New LoopbackConnection
            RunOnUiThread(
                Sub()
                    ' The default instance belongs to this worker thread, so each test gets a new
                    ' main window.
                    Dim main As Form1 = Global.io_connectionanalysis.My.MyProject.Forms.Form1
                    main.Show()
                    Dim dialogText As String = Nothing
                    Dim rowsBeforeClose As Integer
                    ' The timer ticks while the Acquire Data click is still running, so it can act
                    ' on the notification dialog. It records the dialog's text and the rows listed
                    ' so far, then clicks the dialog's Button1.
                    Dim timer As New Timer With {.Interval = 50}
                    AddHandler timer.Tick,
                        Sub()
                            Dim dialog As notification = Application.OpenForms.OfType(Of notification)().FirstOrDefault()
                            If dialog Is Nothing OrElse Not dialog.Visible Then Return
                            timer.Stop()
                            dialogText = dialog.TextBox1.Text
                            ' A nonzero count here shows that the connections are already in the
                            ' grid before the dialog is dismissed.
                            rowsBeforeClose = RowsOf(main.DataGridView1, connection.Port).Count
                            dialog.Button1.PerformClick()
                        End Sub
                    timer.Start()
                    ' Button2 is Acquire Data. The assertions below run only after this click has
                    ' returned.
                    main.Button2.PerformClick()

                    Assert.False(String.IsNullOrWhiteSpace(dialogText))
                    Assert.NotEqual(0, rowsBeforeClose)
                    Assert.NotEmpty(RowsOf(main.DataGridView1, connection.Port))
                    Assert.NotEmpty(RowsOf(main.DataGridView3, connection.Port))
                    ' After acquiring, the filtered tab is selected and the Attach button
                    ' (Button3) is enabled.
                    Assert.Same(main.TabPage3, main.TabControl1.SelectedTab)
                    Assert.True(main.Button3.Enabled)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AcquireDataWithoutNotificationListsTheConnections()
        Using connection As New LoopbackConnection
            ' A process whose listener on 127.0.0.2 sorts after this process's rows. It is forked, so
            ' that it is no child of this runtime, and it exits when its input closes: once one of this
            ' process's rows is in the grid, after the table was read and before its own row is done.
            Dim script As String = "if (fork) { wait; exit } $s = IO::Socket::INET->new(LocalAddr => '127.0.0.2', Listen => 1) or die; $| = 1; print qq(ready\n); <STDIN>"
            ' Input and output are redirected so the test can wait for the "ready" line and later
            ' end the child by closing its input.
            Dim listener As New ProcessStartInfo("perl", "-MIO::Socket::INET -e """ & script & """") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
            Using exiting As Process = Process.Start(listener)
                Assert.Equal("ready", exiting.StandardOutput.ReadLine())
                RunOnUiThread(
                    Sub()
                        Dim main As Form1 = Global.io_connectionanalysis.My.MyProject.Forms.Form1
                        ' On the first added row that belongs to this process's connection, the
                        ' handler ends the perl listener and waits for it. That makes its process
                        ' vanish while the grid is still being filled. The HasExited check makes
                        ' the handler act only once.
                        AddHandler main.DataGridView1.RowsAdded,
                            Sub(sender, e)
                                If exiting.HasExited OrElse RowsOf(main.DataGridView1, connection.Port).Count = 0 Then Return
                                exiting.StandardInput.Close()
                                exiting.WaitForExit()
                            End Sub
                        ' With withStats set to False, no processor or memory figures are
                        ' gathered.
                        AcquireWithoutNotification(withStats:=False)

                        ' This confirms that the handler really ran, so the rest checks the
                        ' listing after a process vanished.
                        Assert.True(exiting.HasExited)
                        Dim rows As List(Of DataGridViewRow) = RowsOf(main.DataGridView1, connection.Port)
                        Assert.NotEmpty(rows)
                        Dim processName As String = Process.GetCurrentProcess().ProcessName
                        Assert.StartsWith(processName, CStr(rows(0).Cells(0).Value))
                        Assert.Equal("localhost", rows(0).Cells(4).Value)
                        Assert.Equal(" ", rows(0).Cells(6).Value)
                        Assert.NotEmpty(RowsOf(main.DataGridView3, connection.Port))
                        Assert.True(main.Button3.Enabled)
                    End Sub)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub StatsFillProcessorAndMemory()
        Using connection As New LoopbackConnection
            RunOnUiThread(
                Sub()
                    ' With stats on, cell 6 must parse as a whole-number processor percentage and
                    ' cell 7 must be a positive memory figure.
                    Dim main As Form1 = AcquireWithoutNotification(withStats:=True)

                    Dim rows As List(Of DataGridViewRow) = RowsOf(main.DataGridView1, connection.Port)
                    Assert.NotEmpty(rows)
                    Dim processor As Integer
                    Assert.True(Integer.TryParse(CStr(rows(0).Cells(6).Value), processor))
                    Assert.True(CDbl(rows(0).Cells(7).Value) > 0)
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub AttachOwnersFillsTheOwnerOfEachProcess()
        Using connection As New LoopbackConnection
            RunOnUiThread(
                Sub()
                    Dim main As Form1 = AcquireWithoutNotification(withStats:=False)
                    main.Button3.PerformClick()

                    Dim owner As String = Environment.MachineName & "\" & Environment.UserName
                    For Each grid As DataGridView In {main.DataGridView1, main.DataGridView3}
                        Dim rows As List(Of DataGridViewRow) = RowsOf(grid, connection.Port)
                        Assert.NotEmpty(rows)
                        Assert.All(rows, Sub(row) Assert.Equal(owner, row.Cells(2).Value))
                    Next
                End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub FilteredViewLeavesOutThisMachineAndShortNames()
        RunOnUiThread(
            Sub()
                Dim main As Form1 = Global.io_connectionanalysis.My.MyProject.Forms.Form1
                Dim properties = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()
                ' This builds the machine's full name as host.domain, or the bare host when there
                ' is no domain name. The first test row must use exactly this name to be filtered
                ' out.
                Dim thisMachine As String = If(properties.DomainName = "", properties.HostName, properties.HostName & "." & properties.DomainName)
                ' Cell 4 is the remote host. The rows cover this machine, a two-letter name, an
                ' empty name and one real remote name. Only the last is expected to survive
                ' filterRemote.
                main.DataGridView1.Rows.Add(New String() {"a", "1", "o", "l", thisMachine, "80", "1", "2"})
                main.DataGridView1.Rows.Add(New String() {"b", "2", "o", "l", "ab", "81", "1", "2"})
                main.DataGridView1.Rows.Add(New String() {"c", "3", "o", "l", "", "82", "1", "2"})
                main.DataGridView1.Rows.Add(New String() {"d", "4", "dom\user", "here", "remote.example", "83", "7", "50"})

                main.filterRemote()

                Dim kept As DataGridViewRow = main.DataGridView3.Rows(0)
                Assert.Equal(2, main.DataGridView3.Rows.Count) ' the kept row and the grid's new-row line
                ' The kept row must be copied with all eight cells unchanged.
                Assert.Equal(New Object() {"d", "4", "dom\user", "here", "remote.example", "83", "7", "50"},
                             kept.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) cell.Value).ToArray())
                Assert.Same(main.TabPage3, main.TabControl1.SelectedTab)
            End Sub)
    End Sub

    ''' <summary>
    ''' Shows the main window and clicks "Acquire Data" with the launch notification disabled.
    ''' </summary>
    Private Shared Function AcquireWithoutNotification(withStats As Boolean) As Form1
        ' This must run on the UI worker thread, so the default instance it uses is that thread's
        ' own.
        Dim main As Form1 = Global.io_connectionanalysis.My.MyProject.Forms.Form1
        main.Show()
        ' Checking CheckBox2 turns off the launch notification, so the click below returns without
        ' a dialog to dismiss. grabCounters decides whether processor and memory figures are
        ' gathered.
        main.CheckBox2.Checked = True
        main.grabCounters.Checked = withStats
        main.Button2.PerformClick()
        Return main
    End Function

    ''' <summary>
    ''' The grid rows of this test process whose local port is the listener's.
    ''' </summary>
    Private Shared Function RowsOf(grid As DataGridView, port As Integer) As List(Of DataGridViewRow)
        ' Cell 1 is the process ID and cell 5 is the local port, both compared as text. The grid's
        ' empty new-row line never matches.
        Return grid.Rows.Cast(Of DataGridViewRow)().Where(
            Function(row) CStr(row.Cells(1).Value) = ThisPid AndAlso CStr(row.Cells(5).Value) = port.ToString()).ToList()
    End Function

    Private Shared Sub RunOnUiThread(work As Action)
        Dim failure As Exception = Nothing
        ' The work runs on its own thread, so each test gets new default form instances.
        Dim worker As New Threading.Thread(
            Sub()
                Try
                    work()
                Catch ex As Exception
                    ' The exception is kept here and rethrown on the test thread, because an
                    ' exception on this worker thread would not fail the test.
                    failure = ex
                Finally
                    ' Disposes this thread's default instances, so that no form outlives its test.
                    Global.io_connectionanalysis.My.MyProject.Forms.Form1 = Nothing
                    Global.io_connectionanalysis.My.MyProject.Forms.notification = Nothing
                End Try
            End Sub)
        ' As a background thread, a window that never closes cannot keep the test run alive after
        ' the join times out.
        worker.IsBackground = True
        ' Windows Forms controls need a single-threaded apartment.
        worker.SetApartmentState(Threading.ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(TimeSpan.FromMinutes(1)), "The window did not finish in time.")
        ' The original exception is kept as the inner exception, so its stack trace is not lost.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' A TCP listener on 127.0.0.1 with one client connected to it, both owned by this process.
    ''' </summary>
    Private NotInheritable Class LoopbackConnection
        Implements IDisposable

        ''' <summary>
        ''' Port 0 lets the system pick a free port. The Port property reads back the port it chose.
        ''' </summary>
        Private ReadOnly listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Private ReadOnly client As New Net.Sockets.TcpClient()
        Private ReadOnly accepted As Net.Sockets.TcpClient

        ''' <summary>
        ''' The order matters: the listener must be started before Port has a real value and before
        ''' a client can connect. The connection then waits in the backlog, so AcceptTcpClient
        ''' returns at once.
        ''' </summary>
        Public Sub New()
            listener.Start()
            client.Connect(Net.IPAddress.Loopback, Port)
            accepted = listener.AcceptTcpClient()
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(listener.LocalEndpoint, Net.IPEndPoint).Port
            End Get
        End Property

        ''' <summary>
        ''' Closing both ends and stopping the listener removes these connections, so they do not
        ''' show up in later tests.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            accepted.Close()
            client.Close()
            listener.Stop()
        End Sub
    End Class
End Class
