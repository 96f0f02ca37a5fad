' Stand-in for the USB IO board itself, the device: the firmware's side of the report protocol.
' The pin levels and voltages given from outside come from the text file that the environment
' variable USBIO_BOARD names, read afresh at each enumeration and each exchange:
'     portb=HEX  portd=HEX  an0=VOLTS ... an5=VOLTS   (one a line; a missing line reads 0)
' With the variable set and the file missing, the board is unplugged; with the variable unset, it
' is plugged in with every input at 0.
Imports System.Globalization
Imports System.IO

Friend Class Board

    Friend Const VendorID As UInt16 = &H4D8
    Friend Const ProductID As UInt16 = &H42
    ' Report ID and 64 bytes, both ways.
    Friend Const ReportLength As Int32 = 65
    Friend Const DevicePath As String = "\\?\hid#vid_04d8&pid_0042#6&2b3c4d5e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030}"

    ' One board for the whole program: its latches and directions outlast the handles.
    Friend Shared ReadOnly Instance As New Board

    Private outputB As Boolean
    Private outputD As Boolean
    Friend LatchB As Byte
    Friend LatchD As Byte

    Friend Shared ReadOnly Property PluggedIn As Boolean
        Get
            Dim path As String = Environment.GetEnvironmentVariable("USBIO_BOARD")
            Return String.IsNullOrEmpty(path) OrElse File.Exists(path)
        End Get
    End Property

    ' **************************************************************************
    '                                Exchange
    '
    ' Purpose:  Carries out the command of one output report: 0, command, port B
    '           byte, port D byte, then &HFF.
    '
    ' Returns:  the input report: 0, the command, port B's level, port D's level,
    '           then AN0 to AN5 as high byte and low byte each, zeros after.
    '**************************************************************************

    Friend Function Exchange(ByVal outputReport() As Byte) As Byte()

        Dim command As Byte = outputReport(1)
        Dim inputReport(ReportLength - 1) As Byte
        Dim given As Dictionary(Of String, String) = ReadGivenValues()

        SyncLock Me
            Select Case command
                Case &H80
                    outputB = True
                    outputD = True
                    LatchB = outputReport(2)
                    LatchD = outputReport(3)
                Case &H81
                    outputB = False
                    outputD = False
                Case &H82
                    outputB = True
                    outputD = False
                    LatchB = outputReport(2)
                Case &H83
                    outputB = False
                    outputD = True
                    LatchD = outputReport(3)
            End Select

            inputReport(1) = command
            inputReport(2) = If(outputB, LatchB, PortLevel(given, "portb"))
            inputReport(3) = If(outputD, LatchD, PortLevel(given, "portd"))
        End SyncLock

        For channel As Int32 = 0 To 5
            Dim counts As Int32 = AnalogCounts(given, "an" & channel)
            inputReport(4 + 2 * channel) = CByte(counts >> 8)
            inputReport(5 + 2 * channel) = CByte(counts And &HFF)
        Next

        Return inputReport

    End Function

    Private Shared Function PortLevel(ByVal given As Dictionary(Of String, String), ByVal name As String) As Byte
        If Not given.ContainsKey(name) Then Return 0
        Return Byte.Parse(given(name), NumberStyles.AllowHexSpecifier)
    End Function

    ' 10-bit counts: volts x 1024 / 5, rounded down, at most 1023.
    Private Shared Function AnalogCounts(ByVal given As Dictionary(Of String, String), ByVal name As String) As Int32
        If Not given.ContainsKey(name) Then Return 0
        Dim volts As Double = Double.Parse(given(name), CultureInfo.InvariantCulture)
        Return CInt(Math.Min(1023, Math.Floor(volts * 1024 / 5)))
    End Function

    Private Shared Function ReadGivenValues() As Dictionary(Of String, String)

        Dim given As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim path As String = Environment.GetEnvironmentVariable("USBIO_BOARD")

        If String.IsNullOrEmpty(path) Then Return given

        Try
            For Each line As String In File.ReadAllLines(path)
                Dim parts() As String = line.Split("="c)
                If parts.Length = 2 Then given(parts(0).Trim()) = parts(1).Trim()
            Next
        Catch ex As IOException
            ' Unplugged: the file is missing.
        End Try

        Return given

    End Function

End Class
