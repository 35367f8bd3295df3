' Reads the IPv4 TCP connection table, with the owning process ID of each row, through
' GetExtendedTcpTable from iphlpapi.dll and returns the rows as a list. GetAllConnections first
' asks only for the needed size, then allocates an unmanaged buffer. It retries while the buffer
' is too small and then walks the rows that follow the leading entry count. On failure it shows
' the error code in a message box and returns Nothing, and the buffer is freed in the Finally
' block.
Imports System.Runtime.InteropServices

Public Class IPHelpers
    ''' <summary>
    ''' Values for the TCPTableClass argument; only TCP_TABLE_OWNER_PID_ALL (5) is passed, so the
    ''' table holds every listener and connection along with its owner PID.
    ''' </summary>
    Private Const TCP_TABLE_BASIC_LISTENER As Integer = 0
    Private Const TCP_TABLE_BASIC_CONNECTIONS As Integer = 1
    Private Const TCP_TABLE_BASIC_ALL As Integer = 2
    Private Const TCP_TABLE_OWNER_PID_LISTENER As Integer = 3
    Private Const TCP_TABLE_OWNER_PID_CONNECTIONS As Integer = 4
    Private Const TCP_TABLE_OWNER_PID_ALL As Integer = 5
    Private Const TCP_TABLE_OWNER_MODULE_LISTENER As Integer = 6
    Private Const TCP_TABLE_OWNER_MODULE_CONNECTIONS As Integer = 7
    Private Const TCP_TABLE_OWNER_MODULE_ALL As Integer = 8

    ''' <summary>
    ''' Sequential layout matching one native row of 24 bytes; each port is kept as four raw bytes,
    ''' so callers must put the port number back together themselves.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure MIB_TCPROW_OWNER_PID
        Public state As UInt32
        Public localAddress As UInt32
        Public LocalPort1 As Byte
        Public LocalPort2 As Byte
        Public LocalPort3 As Byte
        Public LocalPort4 As Byte
        Public RemoteAddress As UInt32
        Public remotePort1 As Byte
        Public remotePort2 As Byte
        Public remotePort3 As Byte
        Public remotePort4 As Byte
        Public PID As Int32
    End Structure
    ''' <summary>
    ''' Table holds just the first row; it is read only for NumberOfEntries, and the rows are read
    ''' one by one at their own offsets.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure MIB_TCPTABLE_OWNER_PID
        Public NumberOfEntries As Integer
        Public Table As MIB_TCPROW_OWNER_PID
    End Structure

    Public Function GetAllConnections() As List(Of MIB_TCPROW_OWNER_PID)
        Dim tcpTableRecordPtr As IntPtr = IntPtr.Zero
        Try
            Dim iSize As Integer = 0
            ' The first call passes no buffer only to learn the required size in iSize. Here 2 is
            ' AF_INET (IPv4), and True sorts the rows.
            Dim nRet As Integer = GetExtendedTcpTable(IntPtr.Zero, iSize, True, 2, TCP_TABLE_OWNER_PID_ALL, 0)
            tcpTableRecordPtr = Marshal.AllocHGlobal(iSize)
            nRet = GetExtendedTcpTable(tcpTableRecordPtr, iSize, True, 2, TCP_TABLE_OWNER_PID_ALL, 0)
            ' 122 (ERROR_INSUFFICIENT_BUFFER): the table grew since its size was learned, and iSize
            ' now holds the new size.
            Do While nRet = 122
                Marshal.FreeHGlobal(tcpTableRecordPtr)
                tcpTableRecordPtr = Marshal.AllocHGlobal(iSize)
                nRet = GetExtendedTcpTable(tcpTableRecordPtr, iSize, True, 2, TCP_TABLE_OWNER_PID_ALL, 0)
            Loop
            ' Any other nonzero code is shown and Nothing is returned; the Finally block still
            ' frees the buffer.
            If nRet <> 0 Then
                MessageBox.Show("Error:" + nRet.ToString())
                Return Nothing
            End If
            Dim tcpRecordsTable As MIB_TCPTABLE_OWNER_PID = DirectCast(Marshal.PtrToStructure(tcpTableRecordPtr, GetType(MIB_TCPTABLE_OWNER_PID)), MIB_TCPTABLE_OWNER_PID)
            ' Rows start right after the 4-byte count, so row i sits at offset 4 + 24*i, and the
            ' third row (i = 2) is at offset 52.
            Dim tcpRowPtr As IntPtr = New IntPtr(tcpTableRecordPtr.ToInt64() + Marshal.SizeOf(tcpRecordsTable.NumberOfEntries))
            Dim tcpConnections As New List(Of MIB_TCPROW_OWNER_PID)()
            For i As Integer = 0 To tcpRecordsTable.NumberOfEntries - 1
                Dim tcpRow As MIB_TCPROW_OWNER_PID = DirectCast(Marshal.PtrToStructure(tcpRowPtr, GetType(MIB_TCPROW_OWNER_PID)), MIB_TCPROW_OWNER_PID)
                tcpConnections.Add(tcpRow)
                tcpRowPtr = New IntPtr(tcpRowPtr.ToInt64() + Marshal.SizeOf(tcpRow))
            Next
            Return tcpConnections
        Catch ex As Exception
        Finally
            ' Runs on every exit, including the Return of the list, so the buffer never outlives
            ' the call.
            Marshal.FreeHGlobal(tcpTableRecordPtr)
        End Try
        ' Reached only when the Catch has swallowed an exception.
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns a Win32 error code, where 0 is success; OutLen carries the buffer size in and the
    ''' needed size out.
    ''' </summary>
    <DllImport("iphlpapi.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Public Shared Function GetExtendedTcpTable(pTCPTable As IntPtr, ByRef OutLen As Integer, _
    Sort As Boolean, IpVersion As Integer, TCPTableClass As Integer, _
    Reserved As Integer) As Integer
    End Function
End Class
