Imports System.Threading
Imports System.Timers
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Globalization
Imports Microsoft.VisualBasic.PowerPacks
''' <summary>
''' Main form for the board. FindTheHid locates it by vendor and product ID, Timer2 polls it every
''' 500 ms, and each input report is drawn into the analog boxes, the port checkboxes and the LED
''' shapes.
''' </summary>
Friend Class usbio
#Region "Resource Access"

    ' ****************************************************************************
    ' Declarations
    ' ****************************************************************************

    Dim inputReportData(65) As Byte ' data buffer to store read data
    ''' <summary>
    ''' Set by Enter in PORTB and consumed by the next output exchange.
    ''' </summary>
    Dim portbTextPending As Boolean

    Private deviceNotificationHandle As IntPtr
    Dim exclusiveAccess As Boolean
    Dim fileStreamdevicedata As IO.FileStream
    Private hidHandle As SafeFileHandle
    Private hidUsage As String
    Private myDeviceDetected As Boolean
    Private myDevicePathName As String
    Private transferInProgress As Boolean = False
    Private writeHandle As SafeFileHandle

    Dim MyDebugging As New Debugging
    Dim MyDeviceManagement As New DeviceManagement
    Dim MyHid As New Hid

    ' For Read/Write using timers
    Private Shared tmrReadTimeout As Timers.Timer
    Private Shared tmrContinuousDataCollect As Timers.Timer


#End Region

    Friend FrmMy As usbio

    Private Delegate Sub MarshalToForm(ByVal action As String, ByVal textToAdd As String)

    ''' <summary>
    ''' Acts only when the notification's device path matches myDevicePathName; attach and removal
    ''' of any other device are ignored.
    ''' </summary>
    Friend Sub OnDeviceChange(ByVal m As Message)

        Debug.WriteLine("WM_DEVICECHANGE")

        Try
            '
            ' WParam contains an event type.
            ' Form1.h in the DBT sample shows other possible values.
            '

            If m.WParam.ToInt32 = DBT_DEVICEARRIVAL Then
                Debug.WriteLine("A device has been attached.")
                '
                ' If the notification is for my device, display "Attached."
                '
                If MyDeviceManagement.DeviceNameMatch(m, myDevicePathName) Then
                    Status.Text = "Device Attached"
                    rwButton.Enabled = True
                    Timer2.Start()
                End If
            Else

                If m.WParam.ToInt32 = DBT_DEVICEREMOVECOMPLETE Then
                    Debug.WriteLine("A device has been removed.")
                    '
                    ' If the notification is for my device, display "Removed."
                    '
                    If MyDeviceManagement.DeviceNameMatch(m, myDevicePathName) Then
                        Status.Text = "Device Removed"
                        rwButton.Enabled = False
                        Timer2.Stop()
                        ' Cleared so that the next ReadAndWriteToDevice searches again instead of
                        ' using the old handle.
                        myDeviceDetected = False
                    End If
                End If
            End If

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try
    End Sub

    ' ******************************************************
    ' Override WndProc to respond to device changes
    '
    ' ******************************************************
    Protected Overrides Sub WndProc(ByRef m As Message)

        Try
            '
            ' The OnDeviceChange routine processes WM_DEVICECHANGE messages.
            '
            If m.Msg = WM_DEVICECHANGE Then
                ' The message is always passed to the base form afterwards, whether or not it was
                ' a device change.
                OnDeviceChange(m)
            End If

            '
            ' Let the base form process the message.
            '
            MyBase.WndProc(m)

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Sub

    ' **************************************************************************
    '                                FindTheHid
    '
    ' Purpose:  Uses a series of API calls to locate a HID-class device
    '           by its Vendor ID and Product ID.
    '
    ' Returns:  True if the device is detected,
    '           False if not detected.
    '**************************************************************************

    Private Function FindTheHid() As Boolean

        Dim deviceFound As Boolean
        Dim devicePathNames(127) As String
        Dim hidGuid As System.Guid
        Dim inputReportBuffer() As Byte = Nothing
        Dim MyVendorID As Integer
        Dim MyProductID As Integer
        Dim outputReportBuffer() As Byte = Nothing
        Dim Result As Boolean

        Try

            ' Closes the stream and handle of the previous search. myDeviceDetected is reset so that
            ' a search which finds nothing returns False, even if the device had been found earlier.
            CloseCommunications()

            ' *****
            ' Put your VID and PID here.
            ' *****
            MyVendorID = &H4D8
            ' Only a HID with exactly this vendor and product ID is accepted.
            MyProductID = &H42


            '
            ' API function: HidD_GetHidGuid 'obtains the system-defined GUID for all HID class devices.

            ' Useful links: 
            '      http://login.osronline.com/showthread.php?t=18662

            ' Parameter descriptions at: 
            '		http://msdn.microsoft.com/library/en-us/hardware/hardware/_wdk_hid_minidriver_reference.asp

            ' Result is true if successful, False if not.
            ' ****************************************************************************

            Hid.HidD_GetHidGuid(hidGuid)

            Debug.WriteLine(MyDebugging.ResultOfAPICall("GetHidGuid"))
            Debug.WriteLine("  GUID for system HIDs: " & hidGuid.ToString)

            '
            ' Fill an array with the device path names of all attached HIDs.
            ' ****************************************************************************
            deviceFound = MyDeviceManagement.FindDeviceFromGuid(hidGuid, devicePathNames)

            '
            ' If there is at least one HID, attempt to read the Vendor ID and Product ID
            ' of each device until there is a match or all devices have been examined.
            ' ****************************************************************************
            If deviceFound Then

                Dim MemberIndex As Integer = 0

                ' Non-matching handles are closed. The loop stops at the first match and leaves
                ' hidHandle open on it, or ends after all 128 entries of devicePathNames.
                Do

                    '	The hid.DeviceAttributes.VendorID and 
                    '			   hid.DeviceAttributes.ProductID values 
                    '					   identify the particular HID to access.
                    '
                    ' ****************************************************************************
                    'CreateFile (the purpose of create file is to get the device handle to 
                    'perform read/write/close operation)

                    '
                    ' API function: CreateFile
                    '
                    ' Purpose: retrieves a handle to a device.
                    ' Parameter descriptions at: 
                    '		http://msdn.microsoft.com/library/en-us/fileio/fs/createfile.asp)
                    '
                    ' Returns: a handle without read or write access.
                    ' This enables obtaining information about all HIDs, even system
                    ' keyboards and mice.
                    ' Separate handles are used for reading and writing.
                    '
                    ' ****************************************************************************

                    hidHandle = FileIO.CreateFile(devicePathNames(MemberIndex), 0, FILE_SHARE_READ Or FILE_SHARE_WRITE, IntPtr.Zero, OPEN_EXISTING, 0, 0)

                    '
                    'Set the Size property of the DeviceAttributes to the number 
                    'of bytes in the structure.
                    ' The caller must set this member to sizeof(HIDD_ATTRIBUTES).
                    '
                    ' ****************************************************************************
                    If Not hidHandle.IsInvalid Then

                        MyHid.DeviceAttributes.Size = Marshal.SizeOf(MyHid.DeviceAttributes)

                        '
                        ' API function: HidD_GetAttributes
                        '
                        ' Purpose: retrieves a HIDD_ATTRIBUTES structure containing the Vendor ID,
                        ' Product ID, and Product Version Number for a device.
                        '
                        ' Accepts: a handle to the device and a pointer to the HIDD_ATTRIBUTES
                        ' structure that the function fills.
                        '
                        ' Returns: True on success, False on failure.
                        ' ****************************************************************************

                        Result = Hid.HidD_GetAttributes(hidHandle, MyHid.DeviceAttributes)

                        If Result Then

                            Debug.WriteLine("  HIDD_ATTRIBUTES structure filled without error.")
                            Debug.WriteLine("  Structure size: " & MyHid.DeviceAttributes.Size)
                            Debug.WriteLine("  Vendor ID: " & Hex(MyHid.DeviceAttributes.VendorID))
                            Debug.WriteLine("  Product ID: " & Hex(MyHid.DeviceAttributes.ProductID))
                            Debug.WriteLine("  Version Number: " & Hex(MyHid.DeviceAttributes.VersionNumber))

                            ' Find out if the device matches the one we're looking for.

                            If (MyHid.DeviceAttributes.VendorID = MyVendorID) And _
                             (MyHid.DeviceAttributes.ProductID = MyProductID) Then
                                Debug.WriteLine("  My device detected")
                                Status.Text = "Device Dectected"
                                rwButton.Enabled = True
                                ' Timer1 retries the search every 3000 ms and is no longer needed
                                ' once the board is found. Timer2 starts the 500 ms polling.
                                Timer1.Stop()
                                Timer2.Start()
                                ' Save the device path name for opening the device for reading and writing.
                                myDeviceDetected = True
                                ' This path is later used to match attach and removal
                                ' notifications and to reopen the device with read/write access.
                                myDevicePathName = devicePathNames(MemberIndex)

                            Else
                                ' It's not a match, so close the handle.
                                myDeviceDetected = False
                                hidHandle.Close()

                            End If

                        Else
                            '
                            ' There was a problem in retrieving the information.
                            ' ****************************************************************************
                            Debug.WriteLine("  Error in filling HIDD_ATTRIBUTES structure.")
                            myDeviceDetected = False
                            hidHandle.Close()

                        End If

                    End If

                    ' Keep looking until we find the device or there are no devices left to examine.
                    ' ****************************************************************************
                    MemberIndex = MemberIndex + 1

                Loop Until (myDeviceDetected Or (MemberIndex = devicePathNames.Length))

            End If

            If myDeviceDetected Then

                Result = True

                '
                ' Register the event for receiving device notifications.
                '
                '
                ' Learn more about device events at:
                '	http://msdn.microsoft.com/library/en-us/debug/base/system_error_codes__1000-1299_.asp
                ' Requires a february 2003 or later version of SetupAPI to obtain device notifications.

                ' To get notifications when a particular device is disconnected as well as connected, 
                ' you must obtain and save a handle and call RegisterDeviceNotification for each device. 
                ' If the device is accessed from different threads, use a different connection for each thread.

                '

                ' Passing Me.Handle directs the notifications for this device to this form, so
                ' WM_DEVICECHANGE arrives in WndProc. The registration covers every HID, so it is
                ' made once and kept by later searches.
                If deviceNotificationHandle = IntPtr.Zero Then Result = MyDeviceManagement.RegisterForDeviceNotifications(myDevicePathName, Me.Handle, hidGuid, deviceNotificationHandle)

                ' Get the details Capabilities
                MyHid.Capabilities = MyHid.GetDeviceCapabilities(hidHandle)

                ' The capabilities were read through the zero-access handle, before it is closed
                ' and replaced below.
                If Result Then

                    '
                    ' Get the HID's usage, usage page, input report byte length, and output report byte length
                    ' ****************************************************************************
                    hidUsage = MyHid.GetHidUsage(MyHid.Capabilities)

                    '
                    ' Close the handle and obtain a new handle, this time with read/write access.
                    ' ****************************************************************************
                    hidHandle.Close()

                    '
                    ' Learn about ReadFile and WriteFile at:
                    '		http://msdn.microsoft.com/library/en-us/fileio/fs/createfile.asp
                    '		http://msdn.microsoft.com/library/en-us/fileio/fs/readfile.asp
                    '		http://msdn.microsoft.com/library/en-us/fileio/fs/writefile.asp
                    hidHandle = FileIO.CreateFile(myDevicePathName, GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                        IntPtr.Zero, OPEN_EXISTING, 0, 0)
                    '
                    ' Mouse or keyboard may have exclusive access
                    ' ****************************************************************************
                    If hidHandle.IsInvalid Then
                        ' Unable to obtain an exclusive READ or WRITE handle to the device.
                        exclusiveAccess = True
                    Else

                        ' The same stream is used for writing in ExchangeInputAndOutputReports, so
                        ' the stream exists only when the device reports an input report length.
                        If MyHid.Capabilities.InputReportByteLength > 0 Then
                            ' Set the size of the Input report buffer. 

                            Array.Resize(inputReportBuffer, MyHid.Capabilities.InputReportByteLength)

                            ' Get a stream on the device handle for the Input and Output reports.
                            ' ****************************************************************************
                            fileStreamdevicedata = New IO.FileStream(hidHandle, IO.FileAccess.ReadWrite, _
                    inputReportBuffer.Length, False)

                        End If

                        ' Set the size of the Output report buffer. 
                        '
                        ' ****************************************************************************

                        If MyHid.Capabilities.OutputReportByteLength > 0 Then
                            '
                            Array.Resize(outputReportBuffer, MyHid.Capabilities.OutputReportByteLength)

                        End If

                        ' Flush any waiting reports in the input buffer. (may need older reports that came during connect time and not to be used now.)
                        ' ****************************************************************************
                        MyHid.FlushQueue(hidHandle)


                    End If

                End If

            Else
                ' Device not detected
                Status.Text = "Device not found "
                rwButton.Enabled = False
                Timer2.Stop()
                ' While the board is absent, Timer1 repeats the search and Timer2 stays stopped,
                ' so no exchange is attempted.
                Timer1.Start()

                Debug.WriteLine(" Device not found.")

            End If

            ' The detection flag is returned; the result of the notification registration does not
            ' change it.
            Return myDeviceDetected

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sends one command chosen by the port directions, or an analog read if one is pending, and
    ''' starts the matching read.
    ''' </summary>
    Private Sub ReadAndWriteToDevice()

        '
        '   Use Report ID = 0 if the HID has only one report, else is the Report ID of the report to access

        '   WriteFile and ReadFile require either a FileStream object or a call 
        '   to create a SafeFileHandle object (in hid.dll).

        '  ***** FileStream

        '   Learn about FileStream at:
        '		http://msdn2.microsoft.com/en-US/library/system.io.filestream.aspx
        '		http://msdn2.microsoft.com/en-us/library/system.io.filestream.readbyte.aspx
        '		http://msdn2.microsoft.com/en-us/library/System.IO.FileStream.WriteByte.aspx

        '   Create the test report:

        Debug.WriteLine("")
        Debug.WriteLine("***** HID Test Report *****")
        Debug.WriteLine(Today & ": " & TimeOfDay)

        Try

            '
            ' Find the device if necessary.
            ' *********************************************************************
            If Not myDeviceDetected Then
                ' The search runs here only when no device is currently held.
                myDeviceDetected = FindTheHid()
            End If

            If myDeviceDetected Then

                ' A pending analog request from rwButton takes priority. For that one call it
                ' replaces the port exchange, and the flag is cleared so the next call goes back
                ' to the ports.
                If analogReadPending Then
                    Call ExchangeInputAndOutputReports(&H84, 0, 0)
                    analogReadPending = False
                Else
                    ' Each port has an input/output radio pair, so exactly one of the four
                    ' direction cases below matches. Each call therefore sends exactly one
                    ' command.
                    If portbAsInp.Checked And portdAsInp.Checked Then
                        ' &H81 is sent when both ports are inputs. Both value bytes are 0 because
                        ' nothing is driven.
                        Call ExchangeInputAndOutputReports(&H81, 0, 0)
                    End If
                    If (Not portbAsInp.Checked And Not portdAsInp.Checked) Then
                        Dim portbval, portdval As Byte
                        ' portbTextPending is set when Enter is pressed in PORTB. For that one
                        ' exchange the typed hex value replaces the checkbox bits, and the flag is
                        ' then cleared.
                        If portbTextPending Then
                            portbval = Byte.Parse(PORTB.Text, NumberStyles.AllowHexSpecifier)
                            portbTextPending = False
                        Else
                            ' Each checked box adds its bit weight, with RB0 as bit 0 through RB7
                            ' as bit 7. For example, RB0 and RB3 checked give 1 + 8 = 9. The sum
                            ' is at most 255, so the final conversion to Byte always fits.
                            portbval = Convert.ToByte(Convert.ToByte(RB0.Checked) + (Convert.ToByte(RB1.Checked) * 2) + (Convert.ToByte(RB2.Checked) * 4) + _
                          (Convert.ToByte(RB3.Checked) * 8) + (Convert.ToByte(RB4.Checked) * &H10) + (Convert.ToByte(RB5.Checked) * &H20) + (Convert.ToByte(RB6.Checked) * &H40) + (Convert.ToByte(RB7.Checked) * &H80))

                        End If
                        If portdTextPending Then
                            portdval = Byte.Parse(PORTD.Text, NumberStyles.AllowHexSpecifier)
                            portdTextPending = False
                        Else
                            portdval = Convert.ToByte(Convert.ToByte(RD0.Checked) + (Convert.ToByte(RD1.Checked) * 2) + (Convert.ToByte(RD2.Checked) * 4) + _
                            (Convert.ToByte(RD3.Checked) * 8) + (Convert.ToByte(RD4.Checked) * &H10) + (Convert.ToByte(RD5.Checked) * &H20) + (Convert.ToByte(RD6.Checked) * &H40) + (Convert.ToByte(RD7.Checked) * &H80))

                        End If

                        ' &H80 is sent when both ports are outputs and carries both values.
                        Call ExchangeInputAndOutputReports(&H80, portbval, portdval)
                    End If
                    If (portbAsInp.Checked And Not portdAsInp.Checked) Then
                        Dim portdval As Byte
                        If portdTextPending Then
                            portdval = Byte.Parse(PORTD.Text, NumberStyles.AllowHexSpecifier)
                            portdTextPending = False
                        Else
                            portdval = Convert.ToByte(Convert.ToByte(RD0.Checked) + (Convert.ToByte(RD1.Checked) * 2) + (Convert.ToByte(RD2.Checked) * 4) + _
                            (Convert.ToByte(RD3.Checked) * 8) + (Convert.ToByte(RD4.Checked) * &H10) + (Convert.ToByte(RD5.Checked) * &H20) + (Convert.ToByte(RD6.Checked) * &H40) + (Convert.ToByte(RD7.Checked) * &H80))

                        End If

                        ' &H83 is sent when port B is an input and port D is an output. The port B
                        ' byte is sent as 0.
                        Call ExchangeInputAndOutputReports(&H83, 0, portdval)
                    End If
                    If (Not portbAsInp.Checked And portdAsInp.Checked) Then
                        Dim portbval As Byte
                        If portbTextPending Then
                            portbval = Byte.Parse(PORTB.Text, NumberStyles.AllowHexSpecifier)
                            portbTextPending = False
                        Else
                            portbval = Convert.ToByte(Convert.ToByte(RB0.Checked) + (Convert.ToByte(RB1.Checked) * 2) + (Convert.ToByte(RB2.Checked) * 4) + _
                          (Convert.ToByte(RB3.Checked) * 8) + (Convert.ToByte(RB4.Checked) * &H10) + (Convert.ToByte(RB5.Checked) * &H20) + (Convert.ToByte(RB6.Checked) * &H40) + (Convert.ToByte(RB7.Checked) * &H80))

                        End If

                        ' &H82 is sent when port B is an output and port D is an input. The port D
                        ' byte is sent as 0.
                        Call ExchangeInputAndOutputReports(&H82, portbval, 0)
                    End If
                End If

            End If

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Builds the output report as: byte 0 = report ID 0, byte 1 = command, byte 2 = port B value,
    ''' byte 3 = port D value, and &amp;HFF in every byte after that. For example, with a report
    ''' length of 9, command &amp;H80 and port B value 9, the report is 0, &amp;H80, 9, 0, then five
    ''' bytes of &amp;HFF. It then starts one asynchronous read, which GetInputReportData completes.
    ''' </summary>
    Private Sub ExchangeInputAndOutputReports(ByVal command As Byte, ByVal portbval As Byte, ByVal portdval As Byte)

        '   Use Report ID = 0 if the HID has only one report, else is the Report ID of the report to access

        '   WriteFile and ReadFile require either a FileStream object or a call 
        '   to create a SafeFileHandle object (in hid.dll).

        '  ***** FileStream

        '   Learn about FileStream at:
        '		http://msdn2.microsoft.com/en-US/library/system.io.filestream.aspx
        '		http://msdn2.microsoft.com/en-us/library/system.io.filestream.readbyte.aspx
        '		http://msdn2.microsoft.com/en-us/library/System.IO.FileStream.WriteByte.aspx

        Dim readBuffer() As Byte = Nothing
        Dim success As Boolean
        Dim writeBuffer() As Byte = Nothing

        Try
            ' ***********************************************************************
            ' Transfer an Output report to the device.
            ' ***********************************************************************

            ' The Output report buffer contains the Report ID (0) and
            ' the report data (9 or 64 bytes depending on the OutputReportByteLength
            ' reported in the HIDP_CAPS structure.
            '
            ' ****************************************************************************s

            success = False

            If Not hidHandle.IsInvalid Then

                If MyHid.Capabilities.OutputReportByteLength > 0 Then

                    'Create a report.  The first byte is the Report ID (0 for this report).
                    Array.Resize(writeBuffer, MyHid.Capabilities.OutputReportByteLength)

                    writeBuffer(0) = 0
                    ' This tells the device what to do with the IO pins
                    writeBuffer(1) = command
                    ' config of io pins as o/p
                    writeBuffer(2) = portbval
                    'initial value of io pins
                    writeBuffer(3) = portdval


                    ' Every byte past the three payload bytes is padded with &HFF, up to the
                    ' report length taken from the capabilities.
                    For index As Integer = 4 To UBound(writeBuffer)
                        writeBuffer(index) = &HFF
                    Next index


                    ' The stream was opened with isAsync set to False, so this Write blocks until
                    ' the report has been handed to the device.
                    If fileStreamdevicedata.CanWrite Then
                        fileStreamdevicedata.Write(writeBuffer, 0, writeBuffer.Length)
                        success = True
                    Else
                        ' CloseCommunications also clears myDeviceDetected, so the next call
                        ' searches for the device again.
                        CloseCommunications()
                        MessageBox.Show("The attempt to read an Input report has failed.")
                    End If

                    If success Then
                    Else
                        CloseCommunications()
                        MessageBox.Show("The attempt to write an Output report failed.")
                    End If


                Else
                    MessageBox.Show("The HID doesn't have an Output report.")
                End If

                ' ***********************************************************************
                ' Get an Input report from the device.
                ' ***********************************************************************
                success = False

                ' The Input report buffer contains the Report ID (0) and
                ' the report data. The number of input bytes is obtained from the HIDP_CAPS structure.
                ' This begins an asynchronous read operation; GetInputReportData receives the report.
                '
                If MyHid.Capabilities.InputReportByteLength > 0 Then

                    'Create a report.  The first byte is the Report ID (0 for this report).
                    Array.Resize(readBuffer, MyHid.Capabilities.InputReportByteLength)

                    ' The flag is set before the read starts and cleared in GetInputReportData
                    ' after the report has been processed. OnDataCollect does not start another
                    ' exchange while it is set.
                    transferInProgress = True


                    If fileStreamdevicedata.CanRead Then
                        ' readBuffer is passed as the state object, so the callback receives the
                        ' same array that is being filled. The callback may run on a thread other
                        ' than the form's, which is why its UI updates go through Invoke.
                        fileStreamdevicedata.BeginRead(readBuffer, 0, readBuffer.Length, AddressOf GetInputReportData, readBuffer)
                    Else
                        CloseCommunications()
                        MessageBox.Show("The attempt to read an Input report has failed.")
                    End If

                Else
                    MessageBox.Show("No attempt to read an Input report was made.")
                    MessageBox.Show("The HID doesn't have an Input report.")
                    MessageBox.Show("EnableCmdOnce", "")
                End If

            Else
                MessageBox.Show("Invalid handle. The device is probably a system mouse or keyboard.")
                MessageBox.Show("No attempt to write an Output report or read an Input report was made.")
                MessageBox.Show("EnableCmdOnce", "")

            End If

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Completion callback for the read started in ExchangeInputAndOutputReports. It copies the
    ''' report into inputReportData and asks the form thread to redraw.
    ''' </summary>
    Private Sub GetInputReportData(ByVal ar As IAsyncResult)

        Dim index As Integer
        Dim inputReportBuffer() As Byte = Nothing


        Try

            ' Retrieve the returned buffer.
            ' ****************************************************************************
            inputReportBuffer = CType(ar.AsyncState, Byte())

            ' Complete the read of the Input report.
            ' ****************************************************************************
            fileStreamdevicedata.EndRead(ar)


            If ar.IsCompleted Then
                '
                ' A report was returned.
                '

                ' Display the report data.
                ' ****************************************************************************

                For index = 1 To UBound(inputReportBuffer)
                    ' The copy starts at index 1, so the report ID in byte 0 is never stored.
                    ' inputReportData holds indexes 0 to 65, so this copy assumes an input
                    ' report of at most 66 bytes.
                    inputReportData(index) = inputReportBuffer(index)
                    ' Byte 1 of the reply is compared with &H84, the command sent for an analog
                    ' read. Only that reply updates the voltage boxes; any other reply refreshes
                    ' both digital ports. inputReportData(1) is filled on the first pass, when
                    ' index is 1, so the test sees the current reply from then on.
                    If inputReportData(1) = &H84 Then
                        'serial2usb
                        MyMarshalToForm("updateform", "")
                    Else
                        MyMarshalToForm("updatedigitalb", "")
                        MyMarshalToForm("updatedigitald", "")
                    End If
                    If (portbAsInp.Checked = True) Then

                        MyMarshalToForm("updatedigitalb", "")
                    End If
                    If (portdAsInp.Checked = True) Then

                        MyMarshalToForm("updatedigitald", "")
                    End If
                Next index

            Else
                MessageBox.Show("The attempt to read an Input report has failed.")

                Debug.Write("The attempt to read an Input report has failed")

            End If

            transferInProgress = False

        Catch
            ' Catch and ignore the exception, which occurs when the user closes the
            ' form before the read times out.
        End Try

    End Sub
    ''' <summary>
    ''' Invoke runs AccessForm on the form's thread and blocks this thread until AccessForm returns.
    ''' Controls are touched only from inside AccessForm.
    ''' </summary>
    Private Sub MyMarshalToForm(ByVal action As String, ByVal textToDisplay As String)

        Dim myParams(1) As Object
        myParams(0) = action
        myParams(1) = textToDisplay
        Dim openForm As New MarshalToForm(AddressOf AccessForm)
        Invoke(openForm, myParams)
    End Sub
    ''' <summary>
    ''' Handles the actions "updateform", "updatedigitalb" and "updatedigitald"; every other action
    ''' string does nothing.
    ''' </summary>
    Private Sub AccessForm(ByVal action As String, ByVal formText As String)

        Try

            Select Case action

                Case "AddItemToListBox"


                Case "adcbar"
                Case "updateform"

                    ' The analog bytes are paired as high byte then low byte, and the result is
                    ' scaled by 0.0048828125, which is exactly 5/1024. For example, bytes 2 and 0
                    ' give 512 counts, which shows as 2.5 Volt, and bytes 3 and &HFF give 1023
                    ' counts, which shows as 4.99512 Volt.
                    ach0.Text = Math.Round(((inputReportData(4) * 16 * 16) + inputReportData(5)) * 0.0048828125, 5).ToString + "  Volt"

                    ' Channels 1 to 5 follow the same layout: channel n uses byte 4+2n as the high
                    ' byte and 5+2n as the low byte, up to bytes 14 and 15 for ach5.
                    ach1.Text = Math.Round(((inputReportData(6) * 16 * 16) + inputReportData(7)) * 0.0048828125, 5).ToString + "  Volt"
                    ach2.Text = Math.Round(((inputReportData(8) * 16 * 16) + inputReportData(9)) * 0.0048828125, 5).ToString + "  Volt"
                    ach3.Text = Math.Round(((inputReportData(10) * 16 * 16) + inputReportData(11)) * 0.0048828125, 5).ToString + "  Volt"
                    ach4.Text = Math.Round(((inputReportData(12) * 16 * 16) + inputReportData(13)) * 0.0048828125, 5).ToString + "  Volt"
                    ach5.Text = Math.Round(((inputReportData(14) * 16 * 16) + inputReportData(15)) * 0.0048828125, 5).ToString + "  Volt"

                Case "updatedigitalb"
                    ' While PORTB has focus, polling does not overwrite the text the user is
                    ' typing. The checkboxes and LEDs are still updated.
                    If portbHasFocus = False Then
                        PORTB.Text = inputReportData(2).ToString("X")
                    End If


                    ' Bit 0 of byte 2 drives RB0 and led0: a set bit shows red and a clear bit
                    ' shows green. Setting Checked from code does not raise Click, so this does
                    ' not start another exchange.
                    If (inputReportData(2) And 1) > 0 Then
                        RB0.Checked = True

                        led0.FillColor = Color.Red
                    Else
                        RB0.Checked = False

                        led0.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And 2) > 0 Then
                        RB1.Checked = True

                        led1.FillColor = Color.Red
                    Else
                        RB1.Checked = False

                        led1.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And 4) > 0 Then
                        RB2.Checked = True

                        led2.FillColor = Color.Red
                    Else
                        RB2.Checked = False

                        led2.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And 8) > 0 Then
                        RB3.Checked = True

                        led3.FillColor = Color.Red
                    Else
                        RB3.Checked = False

                        led3.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And &H10) > 0 Then
                        RB4.Checked = True

                        led4.FillColor = Color.Red
                    Else
                        RB4.Checked = False

                        led4.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And &H20) > 0 Then
                        RB5.Checked = True

                        led5.FillColor = Color.Red
                    Else
                        RB5.Checked = False

                        led5.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And &H40) > 0 Then
                        RB6.Checked = True

                        led6.FillColor = Color.Red
                    Else
                        RB6.Checked = False

                        led6.FillColor = Color.Green
                    End If
                    If (inputReportData(2) And &H80) > 0 Then
                        RB7.Checked = True

                        led7.FillColor = Color.Red
                    Else
                        RB7.Checked = False

                        led7.FillColor = Color.Green
                    End If

                Case "updatedigitald"
                    ' portdHasFocus protects PORTD while it has focus, in the same way
                    ' portbHasFocus protects PORTB.
                    If portdHasFocus = False Then
                        PORTD.Text = inputReportData(3).ToString("X")

                    End If

                    ' Port D bits in byte 3 map to RD0 to RD7 and to led8 to led15.
                    If (inputReportData(3) And 1) > 0 Then
                        RD0.Checked = True

                        led8.FillColor = Color.Red
                    Else
                        RD0.Checked = False

                        led8.FillColor = Color.Green
                    End If
                    If (inputReportData(3) And 2) > 0 Then
                        RD1.Checked = True

                        led9.FillColor = Color.Red
                    Else
                        RD1.Checked = False

                        led9.FillColor = Color.Green
                    End If

                    If (inputReportData(3) And 4) > 0 Then
                        RD2.Checked = True

                        led10.FillColor = Color.Red
                    Else
                        RD2.Checked = False

                        led10.FillColor = Color.Green
                    End If

                    If (inputReportData(3) And 8) > 0 Then
                        RD3.Checked = True

                        led11.FillColor = Color.Red
                    Else
                        RD3.Checked = False

                        led11.FillColor = Color.Green
                    End If
                    If (inputReportData(3) And &H10) > 0 Then
                        RD4.Checked = True

                        led12.FillColor = Color.Red
                    Else
                        RD4.Checked = False

                        led12.FillColor = Color.Green
                    End If
                    If (inputReportData(3) And &H20) > 0 Then
                        RD5.Checked = True
                        led13.FillColor = Color.Red
                    Else
                        RD5.Checked = False

                        led13.FillColor = Color.Green
                    End If
                    If (inputReportData(3) And &H40) > 0 Then
                        RD6.Checked = True

                        led14.FillColor = Color.Red
                    Else
                        RD6.Checked = False

                        led14.FillColor = Color.Green
                    End If
                    If (inputReportData(3) And &H80) > 0 Then
                        RD7.Checked = True
                        led15.FillColor = Color.Red
                    Else
                        RD7.Checked = False

                        led15.FillColor = Color.Green
                    End If
                Case Else
            End Select

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Sub

    Private Sub OnDataCollect(ByVal source As Object, ByVal e As ElapsedEventArgs)

        Try
            ' ReadAndWriteToDevice is prevented from running if 
            '  transferInProgress is set.

            If Not transferInProgress Then

                ReadAndWriteToDevice()

            End If

        Catch ex As Exception
            Hid.DisplayException(Name, ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Closes the stream and then the handle, and clears myDeviceDetected so the next exchange
    ''' searches again.
    ''' </summary>
    Private Sub CloseCommunications()

        If Not (fileStreamdevicedata Is Nothing) Then
            fileStreamdevicedata.Close()
        End If

        If (Not (hidHandle Is Nothing)) AndAlso (Not (hidHandle.IsInvalid)) Then
            hidHandle.Close()
        End If

        myDeviceDetected = False

    End Sub

    Private Sub usbio_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first search at load decides which timer runs: Timer1 while the board is absent,
        ' Timer2 once it is found.
        FindTheHid()
    End Sub
    ''' <summary>
    ''' The full search runs on every call, so each Timer2 tick enumerates the HIDs and reopens the
    ''' device before the exchange.
    ''' </summary>
    Private Sub FindAndReadWrite()
        FindTheHid()
        ReadAndWriteToDevice()
    End Sub

    ''' <summary>
    ''' One handler serves all sixteen bit checkboxes. A click sends the new state at once.
    ''' Input-port checkboxes are disabled, so clicks come only from output ports.
    ''' </summary>
    Private Sub RB0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB0.Click, RB7.Click, RB6.Click, RB5.Click, RB4.Click, RB3.Click, RB2.Click, RB1.Click, RD7.Click, RD6.Click, RD5.Click, RD4.Click, RD3.Click, RD2.Click, RD1.Click, RD0.Click
        FindAndReadWrite()
    End Sub

    ''' <summary>
    ''' One handler serves all four radio buttons. Switching a port raises CheckedChanged on both
    ''' buttons of the pair, and each run sets the same state. Timer2 runs while either port is an
    ''' input: the port D branch stops it only when port B is not an input either.
    ''' </summary>
    Private Sub portbAsInp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles portbAsInp.CheckedChanged, portdAsOut.CheckedChanged, portdAsInp.CheckedChanged, portbAsOut.CheckedChanged
        If (portbAsInp.Checked = True) Then
            'call start monitoring the input change call back function
            Timer2.Start()
            RB0.Enabled = False
            RB1.Enabled = False
            RB2.Enabled = False
            RB3.Enabled = False
            RB4.Enabled = False
            RB5.Enabled = False
            RB6.Enabled = False
            RB7.Enabled = False
            ' The box is read-only while the port is an input, because polling writes the device
            ' value into it.
            PORTB.ReadOnly = True

        Else
            'call stop monitoring the output change callback function
            Timer2.Stop()
            RB0.Enabled = True
            RB1.Enabled = True
            RB2.Enabled = True
            RB3.Enabled = True
            RB4.Enabled = True
            RB5.Enabled = True
            RB6.Enabled = True
            RB7.Enabled = True
            PORTB.ReadOnly = False
        End If
        If (portdAsInp.Checked = True) Then
            Timer2.Start()
            RD0.Enabled = False
            RD1.Enabled = False
            RD2.Enabled = False
            RD3.Enabled = False
            RD4.Enabled = False
            RD5.Enabled = False
            RD6.Enabled = False
            RD7.Enabled = False
            PORTD.ReadOnly = True
        Else
            If (portbAsInp.Checked = False) Then Timer2.Stop()
            RD0.Enabled = True
            RD1.Enabled = True
            RD2.Enabled = True
            RD3.Enabled = True
            RD4.Enabled = True
            RD5.Enabled = True
            RD6.Enabled = True
            RD7.Enabled = True
            PORTD.ReadOnly = False
        End If

    End Sub
    ''' <summary>
    ''' True while PORTB has focus; AccessForm reads it to leave the typed text alone.
    ''' </summary>
    Dim portbHasFocus As Boolean = False
    Private Sub PORTB_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PORTB.GotFocus
        portbHasFocus = True
    End Sub
    Private Sub PORTB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PORTB.KeyPress
        ' Send the PORTB value to the device when Enter is pressed.
        Try

            If (e.KeyChar = ControlChars.Cr) Then
                ' Byte.Parse throws for empty text, text that is not hex, or values above FF. The
                ' Catch below reports all of these cases. MaxLength 2 limits the entry to two hex
                ' digits.
                If Byte.Parse(PORTB.Text, NumberStyles.AllowHexSpecifier) < 256 Then

                    portbTextPending = True
                    ' FindAndReadWrite sends the typed value at once instead of waiting for the
                    ' next Timer2 tick.
                    FindAndReadWrite()
                Else

                    System.Windows.Forms.MessageBox.Show("PortB value Can't be Greater then 255 ")
                    PORTB.Text = "255"
                End If
            End If

        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(" The Input number is not  in correct format " & vbCrLf & " Enter the number in HEX format " & vbCrLf & " example: AF", "Input Error!!!")
        End Try


    End Sub

    Private Sub rwButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rwButton.Click
        ' Makes the next exchange send &H84 instead of the port command; ReadAndWriteToDevice
        ' clears the flag.
        analogReadPending = True
        FindAndReadWrite()
    End Sub
    Dim analogReadPending As Boolean = False

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs every 3000 ms until FindTheHid finds the board and stops this timer.
        FindTheHid()
    End Sub

    Dim portdHasFocus As Boolean = False
    Private Sub PORTD_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PORTD.GotFocus
        portdHasFocus = True
    End Sub
    Dim portdTextPending As Boolean = False
    Private Sub PORTD_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PORTD.KeyPress
        ' Send the PORTD value to the device when Enter is pressed.
        Try

            If (e.KeyChar = ControlChars.Cr) Then

                If Byte.Parse(PORTD.Text, NumberStyles.AllowHexSpecifier) < 256 Then

                    portdTextPending = True
                    FindAndReadWrite()

                Else

                    System.Windows.Forms.MessageBox.Show("PortD value Can't be Greater then 255 ")
                    PORTD.Text = "255"
                End If
            End If

        Catch ex As Exception

            System.Windows.Forms.MessageBox.Show(" The Input number is not  in correct format " & vbCrLf & " Enter the number in HEX format" & vbCrLf & " example: AF", "Input Error!!!")
        End Try


    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Runs every 500 ms while the board is present and at least one port is an input.
        FindAndReadWrite()
    End Sub

    Private Sub PORTB_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PORTB.LostFocus
        portbHasFocus = False

    End Sub

    Private Sub PORTD_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PORTD.LostFocus
        portdHasFocus = False

    End Sub

    Private Sub PORTD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PORTD.TextChanged

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://devboard.example/") 'Sets URL to navigate to
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        MessageBox.Show("Devloped BY : devboard.example " & vbCrLf & vbCrLf & " FOR LEARNING PURPOSE ONLY NO COMMERCIAL USE!!!" & vbCrLf & vbCrLf & " if you found any bug plese report the the devboard.example", "About USB IO Board")
    End Sub
End Class
