Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
''' <summary>
''' The HID side of the board: its attributes and capabilities, and the routines that read them
''' through hid.dll. The entry points themselves stand in NativeMethods.vb.
''' </summary>
Partial Friend Class Hid

    ' ****************************************************************************
    ' Declarations
    ' ****************************************************************************

    Const MODULE_NAME As String = "Hid"

    ' HidP_GetCaps returns this when the capabilities were read.
    Friend Const HIDP_STATUS_SUCCESS As Int32 = &H110000

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure HIDD_ATTRIBUTES
        Friend Size As Int32
        Friend VendorID As UInt16
        Friend ProductID As UInt16
        Friend VersionNumber As UInt16
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Friend Structure HIDP_CAPS
        Friend Usage As Int16
        Friend UsagePage As Int16
        Friend InputReportByteLength As Int16
        Friend OutputReportByteLength As Int16
        ' The feature report length, the reserved words and the link collection, button and value
        ' counts, which this program does not read.
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=28)> Friend Unused() As Int16
    End Structure

    Friend DeviceAttributes As HIDD_ATTRIBUTES
    Friend Capabilities As HIDP_CAPS

    ' **************************************************************************
    '                                GetDeviceCapabilities
    '
    ' Purpose:  Reads the HIDP_CAPS structure of a device through its preparsed
    '           data, which is freed again afterwards.
    '
    ' Returns:  the capabilities, with the report lengths.
    '**************************************************************************

    Friend Function GetDeviceCapabilities(ByVal hidHandle As SafeFileHandle) As HIDP_CAPS

        Dim preparsedData As IntPtr = IntPtr.Zero
        Dim result As Int32

        Try
            If HidD_GetPreparsedData(hidHandle, preparsedData) Then

                result = HidP_GetCaps(preparsedData, Capabilities)

                If result = HIDP_STATUS_SUCCESS Then
                    Debug.WriteLine("  Input report byte length: " & Capabilities.InputReportByteLength)
                    Debug.WriteLine("  Output report byte length: " & Capabilities.OutputReportByteLength)
                End If

            End If

        Catch ex As Exception
            DisplayException(MODULE_NAME, ex)
            Throw
        Finally
            If preparsedData <> IntPtr.Zero Then
                HidD_FreePreparsedData(preparsedData)
            End If
        End Try

        Return Capabilities

    End Function

    ' **************************************************************************
    '                                GetHidUsage
    '
    ' Returns:  the usage page and usage of a device, in hex, as "page/usage".
    '**************************************************************************

    Friend Function GetHidUsage(ByVal MyCapabilities As HIDP_CAPS) As String

        Dim usage As String

        Try
            usage = Hex(MyCapabilities.UsagePage) & "/" & Hex(MyCapabilities.Usage)
            Debug.WriteLine("  Usage: " & usage)

        Catch ex As Exception
            DisplayException(MODULE_NAME, ex)
            Throw
        End Try

        Return usage

    End Function

    ' **************************************************************************
    '                                FlushQueue
    '
    ' Purpose:  Removes the Input reports waiting in the device's buffer.
    '
    ' Returns:  True on success, False on failure.
    '**************************************************************************

    Friend Function FlushQueue(ByVal hidHandle As SafeFileHandle) As Boolean

        Try
            Return HidD_FlushQueue(hidHandle)

        Catch ex As Exception
            DisplayException(MODULE_NAME, ex)
            Throw
        End Try

    End Function

    ' **************************************************************************
    '                                DisplayException
    '
    ' Purpose:  Shows an exception, and where it happened, in a message box.
    '**************************************************************************

    Friend Shared Sub DisplayException(ByVal moduleName As String, ByVal e As Exception)

        Dim message As String = "Exception: " & e.Message & ControlChars.CrLf & "Module: " & moduleName

        Debug.WriteLine(message)
        MessageBox.Show(message, "Unexpected Exception", MessageBoxButtons.OK)

    End Sub

End Class
