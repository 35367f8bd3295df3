' Part of the stand-in for WMI: one instance of Win32_Process or of
' Win32_PerfFormattedData_PerfProc_Process, whose properties are read from /proc/<pid>.
Namespace System.Management

    Public Class ManagementObject
        ' The kernel counts processor time in ticks of 1/100 second (USER_HZ).
        Private Const TicksPerSecond As Double = 100

        Private ReadOnly className As String
        Private ReadOnly pid As UInteger

        Friend Sub New(wmiClass As String, processId As UInteger)
            className = wmiClass
            pid = processId
        End Sub

        ''' <summary>
        ''' The property that holds the process ID in each class; any other class is unknown.
        ''' </summary>
        Friend Shared Function KeyPropertyOf(wmiClass As String) As String
            Select Case wmiClass.ToLowerInvariant()
                Case "win32_process"
                    Return "ProcessID"
                Case "win32_perfformatteddata_perfproc_process"
                    Return "IDProcess"
            End Select
            Throw New ArgumentException("Invalid class: " & wmiClass)
        End Function

        Default Public ReadOnly Property Item(propertyName As String) As Object
            Get
                If String.Equals(propertyName, KeyPropertyOf(className), StringComparison.OrdinalIgnoreCase) Then Return pid
                If String.Equals(className, "Win32_PerfFormattedData_PerfProc_Process", StringComparison.OrdinalIgnoreCase) Then
                    Select Case propertyName.ToLowerInvariant()
                        Case "percentprocessortime"
                            Return PercentProcessorTime()
                        Case "workingset"
                            Return CULng(StatusField("VmRSS")) * 1024UL
                    End Select
                End If
                Throw New ArgumentException("Not found: " & propertyName)
            End Get
        End Property

        ''' <summary>
        ''' Win32_Process.GetOwner: the user name into args(0), this machine's name as the domain
        ''' into args(1); returns 0 for success.
        ''' </summary>
        Public Function InvokeMethod(methodName As String, args() As Object) As Object
            If Not String.Equals(methodName, "GetOwner", StringComparison.OrdinalIgnoreCase) OrElse KeyPropertyOf(className) <> "ProcessID" Then
                Throw New ArgumentException("Invalid method: " & methodName)
            End If
            Dim uid As String = StatusField("Uid")
            Dim user As String = uid
            For Each account As String In File.ReadAllLines("/etc/passwd")
                Dim fields() As String = account.Split(":"c)
                If fields.Length > 2 AndAlso fields(2) = uid Then
                    user = fields(0)
                    Exit For
                End If
            Next
            args(0) = user
            args(1) = Environment.MachineName
            Return 0UI
        End Function

        ''' <summary>
        ''' The share of one processor that the process has used since it started, in percent.
        ''' </summary>
        Private Function PercentProcessorTime() As ULong
            Dim stat As String = File.ReadAllText("/proc/" & pid & "/stat")
            ' Fields after the name in braces, which may hold spaces: state is 0, utime 11, stime 12,
            ' starttime 19.
            Dim fields() As String = stat.Substring(stat.LastIndexOf(")"c) + 2).Split(" "c)
            Dim processorSeconds As Double = (CDbl(fields(11)) + CDbl(fields(12))) / TicksPerSecond
            Dim uptime As Double = Val(File.ReadAllText("/proc/uptime"))
            Dim runSeconds As Double = uptime - CDbl(fields(19)) / TicksPerSecond
            If runSeconds <= 0 Then Return 0UL
            Return CULng(Math.Round(100 * processorSeconds / runSeconds))
        End Function

        ''' <summary>
        ''' The first number of a line of /proc/pid/status, such as "VmRSS:  5120 kB"; "0" when the
        ''' line is missing, as for kernel threads.
        ''' </summary>
        Private Function StatusField(name As String) As String
            For Each line As String In File.ReadAllLines("/proc/" & pid & "/status")
                If line.StartsWith(name & ":") Then
                    Return line.Substring(name.Length + 1).Trim().Split(ControlChars.Tab, " "c)(0)
                End If
            Next
            Return "0"
        End Function
    End Class
End Namespace
