' Lists this machine's network connections in a grid, along with a filtered copy of that grid. The
' scan runs in insertmeplease and in the BackgroundWorker2 handler. It walks
' IPHelpers.GetAllConnections and writes one eight-column row per connection to DataGridView1:
' process name, PID, an owner placeholder, local host, remote host, local port, and optionally CPU
' and working-set figures from WMI. GetProcessOwner later fills the owner column through WMI.
' filterRemote copies rows whose remote host differs from this computer's own name into
' DataGridView3. The filter copies whatever the first grid holds at that moment, so the scan and
' the owner lookup must run before it.
Imports System.Threading.Timer

Public Class Form1
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Public Function GetHostNameFromIP(ByRef IP As String) As String
        ' Performs a reverse DNS lookup of the dotted address text. If the lookup fails, the
        ' exception reaches the caller, whose Try drops that connection.
        Return System.Net.Dns.GetHostByAddress(IP).HostName
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Button3 stays disabled for the whole rebuild, including while the modal dialog below
        ' runs its own message loop, so owner lookup can't start on a half-filled grid.
        Button3.Enabled = False
        purgedata()

        ' Unless CheckBox2 is ticked, the notification form is shown modally first, and the scan
        ' only starts once it is closed.
        If CheckBox2.Checked = True Then

        Else
            notification.ShowDialog()
        End If

        insertmeplease()
        filterRemote()
        Button3.Enabled = True
    End Sub

    ''' <summary>
    ''' Has no Return, so it yields Nothing to any caller.
    ''' </summary>
    Function showsplash()
        notification.ShowDialog()
    End Function

    Function insertmeplease()
        TabControl1.SelectedTab = TabPage1
        Dim processorTime As Integer
        Dim ipHelper As New IPHelpers
        Dim sb As New System.Text.StringBuilder
        Dim localHostName As String
        Dim memoryMB As Double
        Dim pid As Integer
        DataGridView1.Rows.Clear()
        Dim remoteHostName As String

        For Each connection In ipHelper.GetAllConnections
            ' Any failure in the process calls or host lookups below, such as a process that has
            ' exited since the table was read, skips the whole connection, so it never reaches the
            ' grid.
            Try
                ' The two port bytes combine high byte first, so LocalPort1 = 1 and LocalPort2 =
                ' 187 give 1 * 256 + 187 = 443.
                sb.AppendFormat("{0}" & vbTab & vbTab & "{1}" & vbTab & "{2}", Process.GetProcessById(connection.PID).ProcessName, New System.Net.IPAddress(connection.localAddress).ToString, connection.LocalPort1 * 256 + connection.LocalPort2)
                sb.AppendLine()
                localHostName = GetHostNameFromIP(New System.Net.IPAddress(connection.localAddress).ToString)
                remoteHostName = GetHostNameFromIP(New System.Net.IPAddress(connection.RemoteAddress).ToString)
                Dim processName As String
                ' A window title longer than two characters is appended in braces, giving e.g.
                ' "notepad {notes.txt}"; a process with no title keeps its bare name.
                If Len(Process.GetProcessById(connection.PID).MainWindowTitle) > 2 Then
                    processName = Process.GetProcessById(connection.PID).ProcessName & " {" & Process.GetProcessById(connection.PID).MainWindowTitle & "}"
                Else
                    processName = Process.GetProcessById(connection.PID).ProcessName
                End If
                Dim listeningport As Integer
                listeningport = connection.LocalPort1 * 256 + connection.LocalPort2
                pid = connection.PID
                ' With grabCounters ticked, two WMI queries per connection fill the CPU and memory
                ' columns; otherwise those columns hold a single space. Column 2 is a blank
                ' placeholder that GetProcessOwner fills later.
                If grabCounters.Checked = True Then
                    processorTime = CInt(getprocessortime(connection.PID))
                    memoryMB = CDbl(getvbytes(connection.PID))
                    ' The column order here (name, PID, owner, local host, remote host, port, CPU,
                    ' memory) is what GetProcessOwner and filterRemote index by number.
                    DataGridView1.Rows.Add(New String() {processName, pid, " ", localHostName, remoteHostName, listeningport, processorTime, memoryMB})
                Else
                    DataGridView1.Rows.Add(New String() {processName, pid, " ", localHostName, remoteHostName, listeningport, " ", " "})
                End If

            Catch ex As Exception

            End Try
        Next

    End Function
    Function GetProcessOwner()

        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim pid As Integer = row.Cells(1).Value
            Try
                Dim processQuery As String = "Select * From Win32_Process Where ProcessID = " & pid
                Dim searcher As New System.Management.ManagementObjectSearcher(processQuery)
                Dim processList As System.Management.ManagementObjectCollection = searcher.Get()
                For Each mo As System.Management.ManagementObject In processList
                    Dim argList() As String = New String() {String.Empty, String.Empty}
                    Dim returnVal As Integer = Convert.ToInt32(mo.InvokeMethod("GetOwner", argList))
                    If returnVal = 0 Then
                        Dim owner As String = argList(1) & "\" & argList(0)
                        row.Cells(2).Value = owner
                    End If
                Next
            Catch ex As Exception

            End Try
        Next
    End Function
    ''' <summary>
    ''' Returns the PercentProcessorTime of the first Win32_PerfFormattedData_PerfProc_Process
    ''' instance whose IDProcess matches. With no match or an error it returns Nothing, which the
    ''' caller's CInt turns into 0.
    ''' </summary>
    Function getprocessortime(ByVal PID As String)

        Try
            Dim objSearcher As New System.Management.ManagementObjectSearcher( _
                        "root\CIMV2", _
                        "SELECT * FROM Win32_PerfFormattedData_PerfProc_Process WHERE idprocess = " & CInt(PID) & "")

            For Each objMO As System.Management.ManagementObject In objSearcher.Get()
                Return objMO("PercentProcessorTime")
            Next
        Catch err As Exception
            System.Console.WriteLine(err.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Runs the same query but returns WorkingSet as megabytes in text form: 52,428,800 bytes /
    ''' 1024 / 1024 gives "50.00". No match or an error returns Nothing, which the caller's CDbl
    ''' turns into 0.
    ''' </summary>
    Function getvbytes(ByVal PID As String)

        Try
            Dim objSearcher As New System.Management.ManagementObjectSearcher( _
                        "root\CIMV2", _
                        "SELECT * FROM Win32_PerfFormattedData_PerfProc_Process WHERE idprocess = " & CInt(PID) & "")
            Dim workingSet As ULong
            For Each objMO As System.Management.ManagementObject In objSearcher.Get()
                workingSet = objMO("WorkingSet")
                ' Returns inside the loop, so only the first matching instance counts.
                Return Format(workingSet / 1024 / 1024, "###,###,##0.00")
            Next
        Catch err As Exception
            System.Console.WriteLine(err.ToString())
        End Try
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DataGridView1.Rows.Clear()
    End Sub
    Function purgedata()
        DataGridView1.Rows.Clear()

    End Function

    ''' <summary>
    ''' Owners are filled in before filtering because filterRemote copies column 2 as it stands at
    ''' that moment.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TabControl1.SelectedTab = TabPage1
        GetProcessOwner()
        filterRemote()
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView3 from DataGridView1, skipping rows whose remote host equals this
    ''' machine's full name and rows whose remote host is two characters or fewer, then switches to
    ''' that grid's tab.
    ''' </summary>
    Function filterRemote()
        DataGridView3.Rows.Clear()

        For Each r As DataGridViewRow In DataGridView1.Rows
            Dim name As String

            ' The local name is read again for every row, so all rows in one pass compare against
            ' the same current value.
            Dim hostname As String = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().HostName
            Dim domain As String = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().DomainName
            Dim entirehost As String
            ' The full local name, such as "PC01" and "corp.local" giving "PC01.corp.local", or
            ' "PC01" alone with no domain. Rows whose remote host matches it are left out.
            entirehost = If(domain = "", hostname, hostname & "." & domain)
            name = r.Cells(4).Value
            If name = entirehost Then
                'don't add to the new dataview
            Else
                ' Len of an empty or Nothing cell is 0, so rows without a resolved remote name are
                ' dropped here.
                If Len(name) > 2 Then
                    DataGridView3.Rows.Add(New String() {r.Cells(0).Value, r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value, r.Cells(4).Value, r.Cells(5).Value, r.Cells(6).Value, r.Cells(7).Value})
                End If

            End If
        Next
        ' Ends on TabPage3 even though callers switch to TabPage1 first, so the filtered view is
        ' what shows last.
        TabControl1.SelectedTab = TabPage3
    End Function

    ''' <summary>
    ''' Performs the same clear, scan and filter as Button2 but without the dialog. Any exception is
    ''' shown in a message box, and Finally re-enables Button3 either way.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        ' The grids, tabs and buttons belong to the UI thread, so the work is handed to it.
        Invoke(New MethodInvoker(
            Sub()
                Try
                    Button3.Enabled = False
                    purgedata()
                    insertmeplease()
                    filterRemote()
                Catch ex As Exception
                    MessageBox.Show("Error:" + ex.Message)
                Finally
                    Button3.Enabled = True
                End Try
            End Sub))
    End Sub

    ''' <summary>
    ''' Background counterpart of Button3: fills owners, then filters, in that order for the same
    ''' reason.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The grids, tabs and buttons belong to the UI thread, so the work is handed to it.
        Invoke(New MethodInvoker(
            Sub()
                TabControl1.SelectedTab = TabPage1
                GetProcessOwner()
                filterRemote()
            End Sub))
    End Sub

    ''' <summary>
    ''' Repeats insertmeplease's scan step for step, but leaves Button3 alone and does not run
    ''' filterRemote, so DataGridView3 keeps its previous contents until a filter runs.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The grids, tabs and buttons belong to the UI thread, so the work is handed to it.
        Invoke(New MethodInvoker(
            Sub()
                TabControl1.SelectedTab = TabPage1
                Dim memoryMB As Double
                Dim pid As Integer
                Dim remoteHostName As String

                Dim ipHelper As New IPHelpers
                Dim processorTime As Integer
                Dim sb As New System.Text.StringBuilder
                Dim localHostName As String
                DataGridView1.Rows.Clear()


                For Each connection In ipHelper.GetAllConnections

                    Try
                        sb.AppendFormat("{0}" & vbTab & vbTab & "{1}" & vbTab & "{2}", Process.GetProcessById(connection.PID).ProcessName, New System.Net.IPAddress(connection.localAddress).ToString, connection.LocalPort1 * 256 + connection.LocalPort2)
                        sb.AppendLine()

                        localHostName = GetHostNameFromIP(New System.Net.IPAddress(connection.localAddress).ToString)
                        remoteHostName = GetHostNameFromIP(New System.Net.IPAddress(connection.RemoteAddress).ToString)
                        Dim processName As String
                        If Len(Process.GetProcessById(connection.PID).MainWindowTitle) > 2 Then
                            processName = Process.GetProcessById(connection.PID).ProcessName & " {" & Process.GetProcessById(connection.PID).MainWindowTitle & "}"
                        Else
                            processName = Process.GetProcessById(connection.PID).ProcessName
                        End If
                        Dim listeningport As Integer
                        ' Same high-byte-first combination as the scan in insertmeplease; both
                        ' copies must change together to keep the grids consistent.
                        listeningport = connection.LocalPort1 * 256 + connection.LocalPort2
                        pid = connection.PID
                        If grabCounters.Checked = True Then
                            processorTime = CInt(getprocessortime(connection.PID))

                            memoryMB = CDbl(getvbytes(connection.PID))


                            DataGridView1.Rows.Add(New String() {processName, pid, " ", localHostName, remoteHostName, listeningport, processorTime, memoryMB})

                        Else
                            DataGridView1.Rows.Add(New String() {processName, pid, " ", localHostName, remoteHostName, listeningport, " ", " "})
                        End If

                    Catch ex As Exception

                    End Try

                Next
            End Sub))
    End Sub
End Class
