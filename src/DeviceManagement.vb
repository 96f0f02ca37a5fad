Imports System.Runtime.InteropServices
''' <summary>
''' Finds the attached HIDs through setupapi.dll and asks user32.dll for attach and removal
''' notifications. The entry points themselves stand in NativeMethods.vb.
''' </summary>
Partial Friend Class DeviceManagement

    Const MODULE_NAME As String = "DeviceManagement"

    ' **************************************************************************
    '                                FindDeviceFromGuid
    '
    ' Purpose:  Fills devicePathName with the device path of each present device
    '           whose interface belongs to the class myGuid.
    '
    ' Returns:  True if at least one device was found, False if none.
    '**************************************************************************

    Friend Function FindDeviceFromGuid(ByVal myGuid As Guid, ByRef devicePathName() As String) As Boolean

        Dim bufferSize As Int32
        Dim detailDataBuffer As IntPtr
        Dim deviceFound As Boolean = False
        Dim deviceInfoSet As IntPtr
        Dim memberIndex As Int32 = 0
        Dim MyDeviceInterfaceData As SP_DEVICE_INTERFACE_DATA

        Try
            deviceInfoSet = SetupDiGetClassDevs(myGuid, IntPtr.Zero, IntPtr.Zero, DIGCF_PRESENT Or DIGCF_DEVICEINTERFACE)

            MyDeviceInterfaceData.cbSize = Marshal.SizeOf(MyDeviceInterfaceData)

            ' One interface for each memberIndex, until the call reports that there are no more.
            Do While memberIndex < devicePathName.Length AndAlso _
                SetupDiEnumDeviceInterfaces(deviceInfoSet, IntPtr.Zero, myGuid, memberIndex, MyDeviceInterfaceData)

                ' The first call only asks for the size of the detail structure.
                bufferSize = 0
                SetupDiGetDeviceInterfaceDetail(deviceInfoSet, MyDeviceInterfaceData, IntPtr.Zero, 0, bufferSize, IntPtr.Zero)

                detailDataBuffer = Marshal.AllocHGlobal(bufferSize)
                Try
                    ' cbSize of SP_DEVICE_INTERFACE_DETAIL_DATA: 8 in a 64-bit process, 6 in a 32-bit one.
                    Marshal.WriteInt32(detailDataBuffer, If(IntPtr.Size = 8, 8, 6))

                    If SetupDiGetDeviceInterfaceDetail(deviceInfoSet, MyDeviceInterfaceData, detailDataBuffer, bufferSize, bufferSize, IntPtr.Zero) Then
                        ' The path follows the 4-byte cbSize.
                        devicePathName(memberIndex) = Marshal.PtrToStringUni(IntPtr.Add(detailDataBuffer, 4))
                        deviceFound = True
                    End If
                Finally
                    Marshal.FreeHGlobal(detailDataBuffer)
                End Try

                memberIndex = memberIndex + 1
            Loop

            SetupDiDestroyDeviceInfoList(deviceInfoSet)

        Catch ex As Exception
            Hid.DisplayException(MODULE_NAME, ex)
            Throw
        End Try

        Return deviceFound

    End Function

    ' **************************************************************************
    '                                RegisterForDeviceNotifications
    '
    ' Purpose:  Asks for WM_DEVICECHANGE messages to formHandle when a device of
    '           the class classGuid is attached or removed.
    '
    ' Returns:  True on success, with the handle in deviceNotificationHandle.
    '**************************************************************************

    Friend Function RegisterForDeviceNotifications(ByVal devicePathName As String, ByVal formHandle As IntPtr, ByVal classGuid As Guid, ByRef deviceNotificationHandle As IntPtr) As Boolean

        Dim devBroadcastDeviceInterface As New DEV_BROADCAST_DEVICEINTERFACE
        Dim devBroadcastDeviceInterfaceBuffer As IntPtr
        Dim size As Int32 = Marshal.SizeOf(devBroadcastDeviceInterface)

        Try
            devBroadcastDeviceInterface.dbcc_size = size
            devBroadcastDeviceInterface.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
            devBroadcastDeviceInterface.dbcc_classguid = classGuid

            devBroadcastDeviceInterfaceBuffer = Marshal.AllocHGlobal(size)
            Try
                Marshal.StructureToPtr(devBroadcastDeviceInterface, devBroadcastDeviceInterfaceBuffer, False)
                deviceNotificationHandle = RegisterDeviceNotification(formHandle, devBroadcastDeviceInterfaceBuffer, DEVICE_NOTIFY_WINDOW_HANDLE)
            Finally
                Marshal.FreeHGlobal(devBroadcastDeviceInterfaceBuffer)
            End Try

        Catch ex As Exception
            Hid.DisplayException(MODULE_NAME, ex)
            Throw
        End Try

        Return deviceNotificationHandle <> IntPtr.Zero

    End Function

    ' **************************************************************************
    '                                DeviceNameMatch
    '
    ' Purpose:  Tells whether a WM_DEVICECHANGE message names the device at
    '           devicePathName.
    '
    ' Returns:  True if the names match, case aside.
    '**************************************************************************

    Friend Function DeviceNameMatch(ByVal m As Message, ByVal devicePathName As String) As Boolean

        Dim devBroadcastHeader As DEV_BROADCAST_HDR
        Dim deviceNameLength As Int32

        Try
            devBroadcastHeader = CType(Marshal.PtrToStructure(m.LParam, GetType(DEV_BROADCAST_HDR)), DEV_BROADCAST_HDR)

            If devBroadcastHeader.dbch_devicetype = DBT_DEVTYP_DEVICEINTERFACE Then
                ' The name follows the header and the class GUID, and fills the rest of dbch_size.
                deviceNameLength = (devBroadcastHeader.dbch_size - DEV_BROADCAST_NAME_OFFSET) \ 2
                Dim deviceName As String = Marshal.PtrToStringUni(IntPtr.Add(m.LParam, DEV_BROADCAST_NAME_OFFSET), deviceNameLength)
                Return String.Compare(deviceName.TrimEnd(ControlChars.NullChar), devicePathName, True) = 0
            End If

        Catch ex As Exception
            Hid.DisplayException(MODULE_NAME, ex)
            Throw
        End Try

        Return False

    End Function

End Class

''' <summary>
''' The messages, flags and structures of device notifications and of the SetupDi calls.
''' </summary>
Friend Module DeviceManagementDeclarations

    Friend Const WM_DEVICECHANGE As Int32 = &H219
    Friend Const DBT_DEVICEARRIVAL As Int32 = &H8000
    Friend Const DBT_DEVICEREMOVECOMPLETE As Int32 = &H8004
    Friend Const DBT_DEVTYP_DEVICEINTERFACE As Int32 = 5
    Friend Const DEVICE_NOTIFY_WINDOW_HANDLE As Int32 = 0
    Friend Const DIGCF_PRESENT As Int32 = 2
    Friend Const DIGCF_DEVICEINTERFACE As Int32 = &H10

    ' Bytes before dbcc_name: size, device type, reserved and the class GUID.
    Friend Const DEV_BROADCAST_NAME_OFFSET As Int32 = 28

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure DEV_BROADCAST_HDR
        Friend dbch_size As Int32
        Friend dbch_devicetype As Int32
        Friend dbch_reserved As Int32
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Friend Structure DEV_BROADCAST_DEVICEINTERFACE
        Friend dbcc_size As Int32
        Friend dbcc_devicetype As Int32
        Friend dbcc_reserved As Int32
        Friend dbcc_classguid As Guid
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=255)> Friend dbcc_name As String
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure SP_DEVICE_INTERFACE_DATA
        Friend cbSize As Int32
        Friend InterfaceClassGuid As Guid
        Friend Flags As Int32
        Friend Reserved As IntPtr
    End Structure

End Module
