' Stand-in for the Windows DLL entry points of src/NativeMethods.vb (hid.dll, setupapi.dll,
' user32.dll and kernel32.dll), with the same signatures, for the simulated board of Board.vb.
' The SetupDi calls enumerate the board's one interface while it is plugged in. CreateFile of
' its path opens a pseudo-terminal: the program reads and writes the master side through its own
' FileStream, and a board thread serves the slave side until the handle is closed.
Imports Microsoft.Win32.SafeHandles
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading

Partial Friend Class Hid

    Friend Shared Sub HidD_GetHidGuid(ByRef HidGuid As Guid)
        HidGuid = New Guid("4D1E55B2-F16F-11CF-88CB-001111000030")
    End Sub

    Friend Shared Function HidD_GetAttributes(ByVal HidDeviceObject As SafeFileHandle, ByRef Attributes As HIDD_ATTRIBUTES) As Boolean
        Attributes.VendorID = Board.VendorID
        Attributes.ProductID = Board.ProductID
        Return Not HidDeviceObject.IsInvalid
    End Function

    Friend Shared Function HidD_GetPreparsedData(ByVal HidDeviceObject As SafeFileHandle, ByRef PreparsedData As IntPtr) As Boolean
        PreparsedData = Marshal.AllocHGlobal(1)
        Return True
    End Function

    Friend Shared Function HidP_GetCaps(ByVal PreparsedData As IntPtr, ByRef Capabilities As HIDP_CAPS) As Int32
        Capabilities.InputReportByteLength = Board.ReportLength
        Capabilities.OutputReportByteLength = Board.ReportLength
        Return HIDP_STATUS_SUCCESS
    End Function

    Friend Shared Function HidD_FreePreparsedData(ByVal PreparsedData As IntPtr) As Boolean
        Marshal.FreeHGlobal(PreparsedData)
        Return True
    End Function

    Friend Shared Function HidD_FlushQueue(ByVal HidDeviceObject As SafeFileHandle) As Boolean
        Return True
    End Function

End Class

Partial Friend Class DeviceManagement

    Private Shared ReadOnly registeredWindows As New List(Of IntPtr)
    Private Shared watcher As Thread

    ' A device information set is the array of the interface paths present when it was made.
    Friend Shared Function SetupDiGetClassDevs(ByRef ClassGuid As Guid, ByVal Enumerator As IntPtr, ByVal hwndParent As IntPtr, ByVal Flags As Int32) As IntPtr
        Dim paths() As String = If(Board.PluggedIn, {Board.DevicePath}, New String() {})
        Return GCHandle.ToIntPtr(GCHandle.Alloc(paths))
    End Function

    Private Shared Function InterfacePaths(ByVal DeviceInfoSet As IntPtr) As String()
        Return CType(GCHandle.FromIntPtr(DeviceInfoSet).Target, String())
    End Function

    Friend Shared Function SetupDiEnumDeviceInterfaces(ByVal DeviceInfoSet As IntPtr, ByVal DeviceInfoData As IntPtr, ByRef InterfaceClassGuid As Guid, ByVal MemberIndex As Int32, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
        If MemberIndex >= InterfacePaths(DeviceInfoSet).Length Then Return False
        DeviceInterfaceData.InterfaceClassGuid = InterfaceClassGuid
        DeviceInterfaceData.Reserved = New IntPtr(MemberIndex)
        Return True
    End Function

    ' Writes the path after the 4-byte cbSize, as UTF-16 with a closing null, once the buffer
    ' is large enough; RequiredSize always tells the size that it needs.
    Friend Shared Function SetupDiGetDeviceInterfaceDetail(ByVal DeviceInfoSet As IntPtr, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, ByVal DeviceInterfaceDetailData As IntPtr, ByVal DeviceInterfaceDetailDataSize As Int32, ByRef RequiredSize As Int32, ByVal DeviceInfoData As IntPtr) As Boolean
        Dim path() As Char = (InterfacePaths(DeviceInfoSet)(DeviceInterfaceData.Reserved.ToInt32()) & ControlChars.NullChar).ToCharArray()
        RequiredSize = 4 + path.Length * 2
        If DeviceInterfaceDetailData = IntPtr.Zero OrElse DeviceInterfaceDetailDataSize < RequiredSize Then Return False
        Marshal.Copy(path, 0, IntPtr.Add(DeviceInterfaceDetailData, 4), path.Length)
        Return True
    End Function

    Friend Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
        GCHandle.FromIntPtr(DeviceInfoSet).Free()
        Return True
    End Function

    ' Records the window; the notification handle is the window's own.
    Friend Shared Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Int32) As IntPtr
        SyncLock registeredWindows
            If Not registeredWindows.Contains(hRecipient) Then registeredWindows.Add(hRecipient)
            If watcher Is Nothing Then
                watcher = New Thread(AddressOf WatchBoard)
                watcher.IsBackground = True
                watcher.Start()
            End If
        End SyncLock
        Return hRecipient
    End Function

    ' Looks at the board's presence about once a second and, on a change, tells each registered
    ' window, on the window's own thread.
    Private Shared Sub WatchBoard()
        Dim present As Boolean = Board.PluggedIn
        Do
            Thread.Sleep(1000)
            If Board.PluggedIn <> present Then
                present = Not present
                Dim eventType As Int32 = If(present, DBT_DEVICEARRIVAL, DBT_DEVICEREMOVECOMPLETE)
                SyncLock registeredWindows
                    For Each window As IntPtr In registeredWindows
                        Dim recipient As Control = Control.FromHandle(window)
                        If recipient IsNot Nothing AndAlso recipient.IsHandleCreated Then
                            recipient.BeginInvoke(New Action(Of Control, Int32, String)(AddressOf SendDeviceChange), recipient, eventType, Board.DevicePath)
                        End If
                    Next
                End SyncLock
            End If
        Loop
    End Sub

    ' Hands the window's WndProc a WM_DEVICECHANGE that names the device at devicePath.
    Friend Shared Sub SendDeviceChange(ByVal recipient As Control, ByVal eventType As Int32, ByVal devicePath As String)
        Dim devBroadcastDeviceInterface As New DEV_BROADCAST_DEVICEINTERFACE
        devBroadcastDeviceInterface.dbcc_size = DEV_BROADCAST_NAME_OFFSET + (devicePath.Length + 1) * 2
        devBroadcastDeviceInterface.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
        Hid.HidD_GetHidGuid(devBroadcastDeviceInterface.dbcc_classguid)
        devBroadcastDeviceInterface.dbcc_name = devicePath

        Dim buffer As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(devBroadcastDeviceInterface))
        Try
            Marshal.StructureToPtr(devBroadcastDeviceInterface, buffer, False)
            recipient.WindowTarget.OnMessage(Message.Create(recipient.Handle, WM_DEVICECHANGE, New IntPtr(eventType), buffer))
        Finally
            Marshal.FreeHGlobal(buffer)
        End Try
    End Sub

End Class

Partial Friend Module FileIO

    Private Const O_RDWR As Int32 = 2
    Private Const O_NOCTTY As Int32 = &H100
    Private Const TCSANOW As Int32 = 0
    Private Const EINTR As Int32 = 4

    <DllImport("libc", SetLastError:=True)>
    Private Function grantpt(ByVal fd As Int32) As Int32
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function unlockpt(ByVal fd As Int32) As Int32
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function ptsname(ByVal fd As Int32) As IntPtr
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function open(ByVal path As String, ByVal flags As Int32) As Int32
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function tcgetattr(ByVal fd As Int32, <Out> ByVal termios() As Byte) As Int32
    End Function

    <DllImport("libc")>
    Private Sub cfmakeraw(<[In], Out> ByVal termios() As Byte)
    End Sub

    <DllImport("libc", SetLastError:=True)>
    Private Function tcsetattr(ByVal fd As Int32, ByVal optionalActions As Int32, ByVal termios() As Byte) As Int32
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function read(ByVal fd As Int32, <Out> ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Function write(ByVal fd As Int32, ByVal buffer() As Byte, ByVal count As IntPtr) As IntPtr
    End Function

    <DllImport("libc")>
    Private Function close(ByVal fd As Int32) As Int32
    End Function

    ' The board's path opens a new pseudo-terminal; any other path gives an invalid handle.
    Friend Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Int32, ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As SafeFileHandle

        If lpFileName <> Board.DevicePath OrElse Not Board.PluggedIn Then
            Return New SafeFileHandle(New IntPtr(-1), True)
        End If

        ' Opened with a FileStream so that Mono knows the handle. Neither that stream nor its
        ' SafeFileHandle, which the stream keeps a reference on, is ever closed: the program
        ' gets a handle of its own on the same descriptor, which closes it.
        Dim master As New FileStream("/dev/ptmx", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
        GC.SuppressFinalize(master)
        GC.SuppressFinalize(master.SafeFileHandle)
        Dim masterFd As Int32 = master.SafeFileHandle.DangerousGetHandle().ToInt32()
        grantpt(masterFd)
        unlockpt(masterFd)

        Dim slaveFd As Int32 = open(Marshal.PtrToStringAnsi(ptsname(masterFd)), O_RDWR Or O_NOCTTY)
        Dim termios(63) As Byte
        tcgetattr(slaveFd, termios)
        cfmakeraw(termios)
        tcsetattr(slaveFd, TCSANOW, termios)

        Dim boardThread As New Thread(AddressOf ServeBoard)
        boardThread.IsBackground = True
        boardThread.Start(slaveFd)

        Return New SafeFileHandle(New IntPtr(masterFd), True)

    End Function

    ' Answers each output report with the board's input report, until the program closes the
    ' master side.
    Private Sub ServeBoard(ByVal slave As Object)

        Dim slaveFd As Int32 = CInt(slave)
        Dim outputReport(Board.ReportLength - 1) As Byte
        Dim received(Board.ReportLength - 1) As Byte
        Dim filled As Int32 = 0

        Do
            Dim count As Int32 = read(slaveFd, received, New IntPtr(outputReport.Length - filled)).ToInt32()
            If count < 0 AndAlso Marshal.GetLastWin32Error() = EINTR Then Continue Do
            If count <= 0 Then Exit Do

            Array.Copy(received, 0, outputReport, filled, count)
            filled = filled + count

            If filled = outputReport.Length Then
                Dim inputReport() As Byte = Board.Instance.Exchange(outputReport)
                write(slaveFd, inputReport, New IntPtr(inputReport.Length))
                filled = 0
            End If
        Loop

        close(slaveFd)

    End Sub

End Module
