Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
' The Windows DLL entry points that Hid, DeviceManagement and FileIO call. The build compiles
' this file only on Windows; elsewhere stubs/WindowsApi.vb stands in for it.

Partial Friend Class Hid

    ''' <summary>
    ''' Fills HidGuid with the interface class GUID of HIDs, the class that FindDeviceFromGuid and
    ''' RegisterForDeviceNotifications take. SetLastError:=True on these imports keeps the error
    ''' code for Debugging.ResultOfAPICall to read.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Sub HidD_GetHidGuid(ByRef HidGuid As Guid)
    End Sub

    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Function HidD_GetAttributes(ByVal HidDeviceObject As SafeFileHandle, ByRef Attributes As HIDD_ATTRIBUTES) As Boolean
    End Function

    ''' <summary>
    ''' Allocates the preparsed data that HidP_GetCaps reads; GetDeviceCapabilities releases it with
    ''' HidD_FreePreparsedData in its Finally block, so the buffer is freed even when HidP_GetCaps
    ''' fails.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Function HidD_GetPreparsedData(ByVal HidDeviceObject As SafeFileHandle, ByRef PreparsedData As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns a status code rather than a Boolean: only HIDP_STATUS_SUCCESS means that
    ''' Capabilities was filled.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Function HidP_GetCaps(ByVal PreparsedData As IntPtr, ByRef Capabilities As HIDP_CAPS) As Int32
    End Function

    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Function HidD_FreePreparsedData(ByVal PreparsedData As IntPtr) As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)>
    Friend Shared Function HidD_FlushQueue(ByVal HidDeviceObject As SafeFileHandle) As Boolean
    End Function

End Class

Partial Friend Class DeviceManagement

    ''' <summary>
    ''' CharSet.Unicode binds the W entry points here, so device paths arrive as UTF-16, which
    ''' PtrToStringUni reads. The returned set must be released with SetupDiDestroyDeviceInfoList.
    ''' </summary>
    <DllImport("setupapi.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Friend Shared Function SetupDiGetClassDevs(ByRef ClassGuid As Guid, ByVal Enumerator As IntPtr, ByVal hwndParent As IntPtr, ByVal Flags As Int32) As IntPtr
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)>
    Friend Shared Function SetupDiEnumDeviceInterfaces(ByVal DeviceInfoSet As IntPtr, ByVal DeviceInfoData As IntPtr, ByRef InterfaceClassGuid As Guid, ByVal MemberIndex As Int32, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    End Function

    ''' <summary>
    ''' Called twice: first with a null buffer and size 0 only to learn RequiredSize, then with a
    ''' buffer of exactly that size.
    ''' </summary>
    <DllImport("setupapi.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Friend Shared Function SetupDiGetDeviceInterfaceDetail(ByVal DeviceInfoSet As IntPtr, ByRef DeviceInterfaceData As SP_DEVICE_INTERFACE_DATA, ByVal DeviceInterfaceDetailData As IntPtr, ByVal DeviceInterfaceDetailDataSize As Int32, ByRef RequiredSize As Int32, ByVal DeviceInfoData As IntPtr) As Boolean
    End Function

    <DllImport("setupapi.dll", SetLastError:=True)>
    Friend Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Returns zero on failure, which RegisterForDeviceNotifications turns into False.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Friend Shared Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Int32) As IntPtr
    End Function

End Class

Partial Friend Module FileIO

    ''' <summary>
    ''' A failed open gives a SafeFileHandle whose IsInvalid is True rather than an exception.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Unicode)>
    Friend Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Int32, ByVal dwShareMode As Int32, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Int32, ByVal dwFlagsAndAttributes As Int32, ByVal hTemplateFile As IntPtr) As SafeFileHandle
    End Function

End Module
