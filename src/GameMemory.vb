''' <summary>
''' Reads and writes the memory of the running process named by Form1.gameprocess, through kernel32.
''' While no such process runs, a read gives 0 and a write does nothing.
''' </summary>
Module GameMemory
    Const PROCESS_ALL_ACCESS As Integer = &H1F0FFF
    Private Declare Function OpenProcess Lib "kernel32" (dwDesiredAccess As Integer, bInheritHandle As Boolean, dwProcessId As Integer) As IntPtr
    Private Declare Function ReadProcessMemory Lib "kernel32" (hProcess As IntPtr, lpBaseAddress As IntPtr, lpBuffer As Byte(), nSize As IntPtr, lpNumberOfBytesRead As IntPtr) As Boolean
    Private Declare Function WriteProcessMemory Lib "kernel32" (hProcess As IntPtr, lpBaseAddress As IntPtr, lpBuffer As Byte(), nSize As IntPtr, lpNumberOfBytesWritten As IntPtr) As Boolean
    Private Declare Function CloseHandle Lib "kernel32" (hObject As IntPtr) As Boolean

    Private Function OpenGame() As IntPtr
        Dim found = Process.GetProcessesByName(Form1.gameprocess)
        If found.Length = 0 Then Return IntPtr.Zero
        Return OpenProcess(PROCESS_ALL_ACCESS, False, found(0).Id)
    End Function

    Public Function ReadMemory(Of T)(address As Integer) As T
        Dim buffer(Marshal.SizeOf(GetType(T)) - 1) As Byte
        Dim handle = OpenGame()
        If handle <> IntPtr.Zero Then
            ReadProcessMemory(handle, New IntPtr(address), buffer, New IntPtr(buffer.Length), IntPtr.Zero)
            CloseHandle(handle)
        End If
        Dim pinned = GCHandle.Alloc(buffer, GCHandleType.Pinned)
        Try
            Return Marshal.PtrToStructure(Of T)(pinned.AddrOfPinnedObject())
        Finally
            pinned.Free()
        End Try
    End Function

    ''' <summary>Writes the value's low byte: every caller passes one byte's worth.</summary>
    Public Sub WriteMemory(address As Integer, value As Integer)
        Dim handle = OpenGame()
        If handle = IntPtr.Zero Then Return
        WriteProcessMemory(handle, New IntPtr(address), {CByte(value And &HFF)}, New IntPtr(1), IntPtr.Zero)
        CloseHandle(handle)
    End Sub
End Module
