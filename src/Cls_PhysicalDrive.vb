Imports System.Management
Imports System.Runtime.InteropServices
''' <summary>
''' Opens a physical drive by number, sends two device queries on the same handle, and turns bytes
''' from the second reply into a trimmed ASCII serial string, or Nothing if the open or either query
''' fails.
''' </summary>
Public Class Cls_PhysicalDrive
    ''' <summary>
    ''' Visual Basic structures default to sequential layout, so field order here is the native byte
    ''' order; reordering fields changes what the drive query reads and writes.
    ''' </summary>
    Friend Structure DriveHeader
        Public DriverError As Byte
        Public IdeError As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public Reserved As Byte()
        ''' <summary>
        ''' ByValArray fields are inline and fixed-size; each array must hold exactly SizeConst
        ''' elements when marshaled.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Public ReservedWords As Integer()
    End Structure

    Friend Structure DeviceAddress
        Public Features As Byte
        Public SectorCount As Byte
        Public SectorNumber As Byte
        Public CylinderLow As Byte
        Public CylinderHigh As Byte
        Public DriveHead As Byte
        Public Command As Byte
        Public Reserved As Byte
    End Structure

    Friend Structure DeviceQueryRequest
        Public BufferSize As Integer
        Public Registers As DeviceAddress
        Public DriveNumber As Byte
        ''' <summary>
        ''' Three padding bytes put ReservedWords at offset 16: 4 for BufferSize, 8 for Registers,
        ''' 1 for DriveNumber.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> Public Padding As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public ReservedWords As Integer()
        Public Data As Byte
    End Structure

    ''' <summary>
    ''' The first query fills this structure, but only that call's success is checked and its fields
    ''' are never read.
    ''' </summary>
    Friend Structure DriveIdentityData
        Public Version As Byte
        Public Revision As Byte
        Public Reserved As Byte
        Public DeviceMap As Byte
        Public Capabilities As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> Public ReservedWords As Integer()
    End Structure
    Friend Structure DriveOutputBuffer
        Public BufferSize As Integer
        Public Status As DriveHeader

        ''' <summary>
        ''' 521 - 8 gives 513 inline data bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=521 - 8)> Public Data As Byte()


    End Structure


    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
    Private Shared Function CloseHandle(ByVal handle As Integer) As Integer
    End Function
    ''' <summary>
    ''' The ByRef structures are marshaled both ways, so the driver's reply is copied back into
    ''' output after the call.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="DeviceIoControl")>
    Private Shared Function DeviceIoControl(ByVal handle As Integer, ByVal ioControlCode As Integer, ByRef inBuffer As DeviceQueryRequest, ByVal inBufferSize As Integer, ByRef outBuffer As DriveOutputBuffer, ByVal outBufferSize As Integer, ByRef bytesReturned As Integer, ByVal overlapped As Integer) As Integer
    End Function
    ''' <summary>
    ''' This overload takes the input as a plain integer instead of a request structure.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="DeviceIoControl")>
    Private Shared Function DeviceIoControl(ByVal handle As Integer, ByVal ioControlCode As Integer, ByVal inBuffer As Integer, ByVal inBufferSize As Integer, ByRef outBuffer As DriveIdentityData, ByVal outBufferSize As Integer, ByRef bytesReturned As Integer, ByVal overlapped As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", EntryPoint:="CreateFile")>
    Private Shared Function CreateFile(ByVal fileName As String, ByVal desiredAccess As Integer, ByVal shareMode As Integer, ByVal securityAttributes As Integer, ByVal creationDisposition As Integer, ByVal flagsAndAttributes As Integer, ByVal templateFile As Integer) As Integer
    End Function

    ''' <summary>
    ''' Callers get Nothing, not an exception, whenever the open or either query fails.
    ''' </summary>
    Public Shared Function GetSerialNumber(ByVal driveNumber As Byte) As String
        Return ReadSerialNumber(driveNumber)
    End Function

    Private Shared Function ReadSerialNumber(ByVal driveNumber As Byte) As String
        ' The number is concatenated onto the path, so drive 0 opens \\.\PhysicalDrive0; a failed
        ' open returns -1.
        Dim handle As Integer = CreateFile("\\.\PhysicalDrive" & driveNumber, &HC0000000, 3, 0, 3, 0, 0)
        ' This return comes before Try, so CloseHandle is never called with the failed -1 handle.
        If handle = -1 Then Return Nothing
        Try
            Dim returned As Integer
            ' New Integer(3) gives four elements, matching SizeConst 4; a different length would
            ' not match the fixed inline size.
            Dim version As New DriveIdentityData With {.ReservedWords = New Integer(3) {}}
            If DeviceIoControl(handle, &H74080, 0, 0, version, Marshal.SizeOf(version), returned, 0) = 0 Then Return Nothing
            ' VB array bounds are inclusive, so New Byte(2) is three padding bytes and New
            ' Integer(3) is four words, matching their SizeConst values.
            Dim request As New DeviceQueryRequest With {.BufferSize = 512, .Registers = New DeviceAddress With {.Command = &HEC}, .DriveNumber = driveNumber, .Padding = New Byte(2) {}, .ReservedWords = New Integer(3) {}}
            ' New Byte(512) holds 513 bytes, matching the 521 - 8 size of Data.
            Dim output As New DriveOutputBuffer With {.Status = New DriveHeader With {.Reserved = New Byte(1) {}, .ReservedWords = New Integer(1) {}}, .Data = New Byte(512) {}}
            If DeviceIoControl(handle, &H7C088, request, Marshal.SizeOf(request), output, Marshal.SizeOf(output), returned, 0) = 0 Then Return Nothing
            Dim serial(19) As Byte
            ' Each pair of bytes from Data(20) through Data(39) is swapped: for i = 0, serial(0)
            ' takes Data(21) and serial(1) takes Data(20).
            For i As Integer = 0 To 19 Step 2
                serial(i) = output.Data(21 + i)
                serial(i + 1) = output.Data(20 + i)
            Next
            ' Trim drops any leading or trailing spaces in the 20 decoded characters.
            Return System.Text.Encoding.ASCII.GetString(serial).Trim()
        Finally
            ' Finally also runs after the Return Nothing lines inside Try, so the handle is closed
            ' on every path once the open succeeds.
            CloseHandle(handle)
        End Try
    End Function

End Class
