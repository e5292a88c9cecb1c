Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' The handheld's system calls as the program uses them, answered from this machine: memory and
''' disk figures, window and text-box messages, and the reset, which goes to the handheld
''' stand-in.
''' </summary>
Module APIS
    ''' <summary>
    ''' Two-letter language of the current culture, set at start; picks the texts of every screen.
    ''' </summary>
    Public ISOLangCode As String = "en"
    Public Const EM_GETLINECOUNT As Integer = &HBA
    ''' <summary>
    ''' The installed programs for the MyApps and EXEScan grids, 0 to appcount - 1.
    ''' </summary>
    Public appcount As Integer
    Public appnames(0) As String
    Public appicon(0) As Image
    Public apppath(0) As String

    Public Structure mem_st
        Public dwLength As Integer
        Public dwMemoryLoad As Integer
        Public dwTotalPhys As Long
        Public dwAvailPhys As Long
    End Structure

    ''' <summary>
    ''' The bitmap as PNG file bytes. The bitmap is released: every caller hands in a list icon
    ''' just fetched, which it keeps only as these bytes.
    ''' </summary>
    Public Function bitmpatoarray(ByVal bmp As Bitmap) As Byte()
        Using stream As New MemoryStream
            bmp.Save(stream, ImageFormat.Png)
            bmp.Dispose()
            Return stream.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Physical memory in bytes and the percentage in use, from /proc/meminfo.
    ''' </summary>
    Public Sub GlobalMemoryStatus(ByRef ms As mem_st)
        For Each line As String In File.ReadAllLines("/proc/meminfo")
            Dim parts() As String = line.Split(New Char() {" "c, ":"c}, StringSplitOptions.RemoveEmptyEntries)
            If parts(0) = "MemTotal" Then ms.dwTotalPhys = CLng(parts(1)) * 1024
            If parts(0) = "MemAvailable" Then ms.dwAvailPhys = CLng(parts(1)) * 1024
        Next
        ms.dwMemoryLoad = CInt(100 - ms.dwAvailPhys * 100 \ ms.dwTotalPhys)
    End Sub

    ''' <summary>
    ''' Total and free bytes of the disk that holds directory, as statvfs gives them (Mono's
    ''' DriveInfo takes every path for the drive "/"); Nothing means the current folder, which
    ''' stands for the handheld's object store.
    ''' </summary>
    Public Function GetDiskFreeSpaceEx(ByVal directory As String, ByRef freeBytesAvailable As Long, ByRef totalBytes As Long, ByRef totalFreeBytes As Long) As Boolean
        Dim stat As Mono.Unix.Native.Statvfs
        GetDiskFreeSpaceEx = Mono.Unix.Native.Syscall.statvfs(Path.GetFullPath(If(directory, Environment.CurrentDirectory)), stat) = 0
        freeBytesAvailable = CLng(stat.f_bavail * stat.f_frsize)
        totalBytes = CLng(stat.f_blocks * stat.f_frsize)
        totalFreeBytes = CLng(stat.f_bfree * stat.f_frsize)
    End Function

    ''' <summary>
    ''' Only SW_MINIMIZE (6) is used: it minimizes the form that owns hWnd.
    ''' </summary>
    Public Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
        Dim form As Form = TryCast(Control.FromHandle(hWnd), Form)
        If form Is Nothing Or nCmdShow <> 6 Then Return False
        form.WindowState = FormWindowState.Minimized
        Return True
    End Function

    ''' <summary>
    ''' The handle of the control that has captured the mouse, or IntPtr.Zero.
    ''' </summary>
    Public Function GetCapture() As IntPtr
        For Each form As Form In Application.OpenForms
            Dim found As Control = capturedcontrol(form)
            If found IsNot Nothing Then Return found.Handle
        Next
        Return IntPtr.Zero
    End Function

    Private Function capturedcontrol(ByVal parent As Control) As Control
        If parent.Capture Then Return parent
        For Each child As Control In parent.Controls
            Dim found As Control = capturedcontrol(child)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Only EM_GETLINECOUNT is used: the number of lines the text box shows, counted from the
    ''' first character's line, which Mono numbers 1.
    ''' </summary>
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
        Dim box As TextBox = TryCast(Control.FromHandle(hWnd), TextBox)
        If box Is Nothing Or msg <> EM_GETLINECOUNT Then Return 0
        Return box.GetLineFromCharIndex(box.TextLength) - box.GetLineFromCharIndex(0) + 1
    End Function

    ''' <summary>
    ''' The handheld's power call; a reset is handed to the handheld stand-in.
    ''' </summary>
    Public Function SetSystemPowerState(ByVal state As String, ByVal flags As Integer, ByVal options As Integer) As Integer
        Return Handheld.Device.SetSystemPowerState(state, flags, options)
    End Function
End Module
