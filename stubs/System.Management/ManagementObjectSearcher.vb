' Stand-in for WMI (Windows Management Instrumentation), which only Windows has. Mono's own
' System.Management throws NotImplementedException, so this library takes its place off Windows.
' It answers the WQL queries that Form1 sends, for the classes Win32_Process and
' Win32_PerfFormattedData_PerfProc_Process, from this machine's /proc.
Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly queryText As String

        Public Sub New(queryString As String)
            queryText = queryString
        End Sub

        ''' <summary>
        ''' The scope, such as "root\CIMV2", names where the classes live; both classes answered here
        ''' live there.
        ''' </summary>
        Public Sub New(scope As String, queryString As String)
            Me.New(queryString)
        End Sub

        ''' <summary>
        ''' Runs "SELECT * FROM class [WHERE property = value]" over the processes in /proc.
        ''' </summary>
        Public Function [Get]() As ManagementObjectCollection
            Dim query As Match = Regex.Match(queryText, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(\w+)\s*=\s*'?([^'\s]*)'?)?\s*$", RegexOptions.IgnoreCase)
            If Not query.Success Then Throw New ArgumentException("Invalid query: " & queryText)
            Dim className As String = query.Groups(1).Value
            Dim keyProperty As String = ManagementObject.KeyPropertyOf(className)
            Dim whereProperty As String = query.Groups(2).Value
            Dim whereValue As String = query.Groups(3).Value

            Dim pids As New List(Of String)
            If String.Equals(whereProperty, keyProperty, StringComparison.OrdinalIgnoreCase) Then
                pids.Add(whereValue)
            Else
                For Each folder As String In Directory.GetDirectories("/proc")
                    pids.Add(Path.GetFileName(folder))
                Next
            End If

            Dim found As New List(Of ManagementObject)
            Dim pid As UInteger
            For Each candidate As String In pids
                If UInteger.TryParse(candidate, pid) AndAlso pid > 0 AndAlso Directory.Exists("/proc/" & pid) Then
                    Dim item As New ManagementObject(className, pid)
                    If whereProperty = "" OrElse String.Equals(Convert.ToString(item(whereProperty)), whereValue, StringComparison.OrdinalIgnoreCase) Then
                        found.Add(item)
                    End If
                End If
            Next
            Return New ManagementObjectCollection(found)
        End Function
    End Class
End Namespace
