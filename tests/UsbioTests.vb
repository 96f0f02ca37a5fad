Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic.PowerPacks

' One X display: the forms of two tests must not run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives a real usbio form, on the simulated board of stubs/, through its own controls and
''' handlers. The board's replies come back through Invoke, so each wait pumps the messages.
''' </summary>
Public Class UsbioTests
    Implements IDisposable

    Private ReadOnly boardFile As String = Path.Combine(Path.GetTempPath(), "usbio-test-" & Guid.NewGuid().ToString("N") & ".txt")
    Private form As usbio

    Public Sub New()
        ' The board stays unplugged until a test gives it its file.
        Environment.SetEnvironmentVariable("USBIO_BOARD", boardFile)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        File.Delete(boardFile)
    End Sub

    ' Written aside and moved into place: under Mono, writing the file in place is refused with a
    ' sharing violation whenever the board is reading it at that moment.
    Private Sub GiveBoard(ByVal ParamArray lines() As String)
        File.WriteAllLines(boardFile & ".new", lines)
        If File.Exists(boardFile) Then File.Replace(boardFile & ".new", boardFile, Nothing) Else File.Move(boardFile & ".new", boardFile)
    End Sub

    Private Sub OpenForm()
        form = New usbio
        form.Show()
    End Sub

    Private Shared Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(6)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(10)
        Loop Until Date.Now > deadline
        Return False
    End Function

    ' Clicks a check box, or types a key, as the user does: through the control's own OnClick or
    ' OnKeyPress, which raise the event that the form handles.
    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub PressEnter(ByVal target As TextBox)
        Raise(target, "OnKeyPress", New KeyPressEventArgs(ControlChars.Cr))
    End Sub

    ' The title of the message box that action shows; a timer reads it and closes the box.
    Private Shared Function MessageTitle(ByVal action As Action) As String
        Dim title As String = Nothing
        Using closer As New System.Windows.Forms.Timer()
            closer.Interval = 200
            AddHandler closer.Tick, Sub()
                                        For index As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                                            If Application.OpenForms(index).Modal Then
                                                title = Application.OpenForms(index).Text
                                                Application.OpenForms(index).Close()
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return title
    End Function

    ' A set bit shows a checked box and a red LED; a clear bit an empty box and a green LED.
    Private Shared Sub AssertPortShows(ByVal value As Integer, ByVal boxes() As CheckBox, ByVal leds() As OvalShape)
        For bit As Integer = 0 To 7
            Dim isSet As Boolean = (value And (1 << bit)) <> 0
            Assert.Equal(isSet, boxes(bit).Checked)
            Assert.Equal(If(isSet, Color.Red, Color.Green), leds(bit).FillColor)
        Next
    End Sub

    Private Sub AssertPortBShows(ByVal value As Integer)
        AssertPortShows(value, {form.RB0, form.RB1, form.RB2, form.RB3, form.RB4, form.RB5, form.RB6, form.RB7},
                        {form.led0, form.led1, form.led2, form.led3, form.led4, form.led5, form.led6, form.led7})
    End Sub

    Private Sub AssertPortDShows(ByVal value As Integer)
        AssertPortShows(value, {form.RD0, form.RD1, form.RD2, form.RD3, form.RD4, form.RD5, form.RD6, form.RD7},
                        {form.led8, form.led9, form.led10, form.led11, form.led12, form.led13, form.led14, form.led15})
    End Sub

    <Fact>
    Public Sub StartReportsAMissingBoardAndFindsItOncePlugged()
        OpenForm()
        Assert.Equal("Device not found ", form.Status.Text)
        Assert.False(form.rwButton.Enabled)

        GiveBoard()
        Assert.True(WaitFor(Function() form.Status.Text = "Device Dectected"))
        Assert.True(form.rwButton.Enabled)
    End Sub

    <Fact>
    Public Sub AnalogReadShowsEachChannelInVolts()
        GiveBoard("an0=2.5", "an1=1.2", "an5=5")
        OpenForm()

        form.rwButton.PerformClick()

        Assert.True(WaitFor(Function() form.ach5.Text = "4.99512  Volt"))
        Assert.Equal("2.5  Volt", form.ach0.Text)
        Assert.Equal("1.19629  Volt", form.ach1.Text)
        Assert.Equal("0  Volt", form.ach2.Text)
        Assert.Equal("0  Volt", form.ach3.Text)
        Assert.Equal("0  Volt", form.ach4.Text)
    End Sub

    <Fact>
    Public Sub InputPortsShowThePinLevelsAtEachPoll()
        GiveBoard("portb=5A", "portd=C3")
        OpenForm()

        Assert.True(WaitFor(Function() form.PORTB.Text = "5A" AndAlso form.PORTD.Text = "C3"))
        AssertPortBShows(&H5A)
        AssertPortDShows(&HC3)

        ' Each poll opens the board anew, and first closes the handle of the poll before it.
        Dim handleField As FieldInfo = GetType(usbio).GetField("hidHandle", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim earlier As SafeHandle = CType(handleField.GetValue(form), SafeHandle)
        Assert.True(WaitFor(Function() handleField.GetValue(form) IsNot earlier))
        Assert.True(earlier.IsClosed)

        GiveBoard("portb=81", "portd=3C")
        Assert.True(WaitFor(Function() form.PORTB.Text = "81" AndAlso form.PORTD.Text = "3C"))
        AssertPortBShows(&H81)
        AssertPortDShows(&H3C)

        ' Port D as output leaves port B an input, and its pins still show at the polls.
        form.portdAsOut.Checked = True
        GiveBoard("portb=EE")
        Assert.True(WaitFor(Function() form.PORTB.Text = "EE"))
        AssertPortBShows(&HEE)
    End Sub

    <Fact>
    Public Sub CheckBoxesDriveTheOutputPorts()
        GiveBoard()
        OpenForm()
        Assert.True(WaitFor(Function() form.PORTB.Text = "0"))

        form.portbAsOut.Checked = True
        Assert.True(form.RB0.Enabled)
        Assert.False(form.PORTB.ReadOnly)

        Raise(form.RB0, "OnClick", EventArgs.Empty)
        Assert.True(WaitFor(Function() Board.Instance.LatchB = 1 AndAlso form.led0.FillColor = Color.Red))
        Raise(form.RB3, "OnClick", EventArgs.Empty)
        Assert.True(WaitFor(Function() Board.Instance.LatchB = 9 AndAlso form.led3.FillColor = Color.Red))
        AssertPortBShows(9)

        ' Both ports as outputs: the one command keeps port B latched while it latches port D.
        form.portdAsOut.Checked = True
        Raise(form.RD1, "OnClick", EventArgs.Empty)
        Assert.True(WaitFor(Function() Board.Instance.LatchD = 2 AndAlso form.led9.FillColor = Color.Red))
        AssertPortBShows(9)
        AssertPortDShows(2)
    End Sub

    <Fact>
    Public Sub TypedHexValueDrivesAnOutputPortAndBadTextIsRefused()
        GiveBoard()
        OpenForm()

        form.portdAsOut.Checked = True
        Assert.False(form.PORTD.ReadOnly)
        form.PORTD.Text = "A5"
        PressEnter(form.PORTD)
        Assert.True(WaitFor(Function() Board.Instance.LatchD = &HA5 AndAlso form.led15.FillColor = Color.Red))
        AssertPortDShows(&HA5)

        ' The polls go on with the latched value, and show it again in place of the bad text.
        form.PORTD.Text = "G1"
        Assert.Equal("Input Error!!!", MessageTitle(Sub() PressEnter(form.PORTD)))
        Assert.True(WaitFor(Function() form.PORTD.Text = "A5"))
        Assert.Equal(&HA5, CInt(Board.Instance.LatchD))
    End Sub

    <Fact>
    Public Sub UnplugAndReplugAreNoticed()
        GiveBoard()
        OpenForm()
        Dim shown As New List(Of String)
        AddHandler form.Status.TextChanged, Sub() shown.Add(form.Status.Text)

        File.Delete(boardFile)
        Assert.True(WaitFor(Function() shown.Contains("Device Removed")))
        Assert.False(form.rwButton.Enabled)

        GiveBoard()
        Assert.True(WaitFor(Function() shown.Contains("Device Attached") AndAlso form.Status.Text = "Device Dectected"))
        Assert.True(form.rwButton.Enabled)
    End Sub

    <Fact>
    Public Sub AboutButtonShowsTheAboutMessage()
        OpenForm()
        Assert.Equal("About USB IO Board", MessageTitle(Sub() form.Button1.PerformClick()))
    End Sub

    ' Only a notification that names the board's own path, case aside, is acted on.
    <Fact>
    Public Sub DeviceChangeActsOnlyForTheBoardsPath()
        GiveBoard()
        OpenForm()

        DeviceManagement.SendDeviceChange(form, DBT_DEVICEREMOVECOMPLETE, "\\?\hid#vid_046d&pid_c077#7&1f2e3d4c&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030}")
        Assert.Equal("Device Dectected", form.Status.Text)
        Assert.True(form.rwButton.Enabled)

        DeviceManagement.SendDeviceChange(form, DBT_DEVICEREMOVECOMPLETE, Board.DevicePath.ToUpperInvariant())
        Assert.Equal("Device Removed", form.Status.Text)
        Assert.False(form.rwButton.Enabled)
    End Sub

    ' While PORTB has focus the polls leave its text alone; once focus leaves, they show the port.
    <Fact>
    Public Sub PollingKeepsTheTextTypedInPortB()
        GiveBoard("portd=11")
        OpenForm()
        form.portbAsOut.Checked = True
        Assert.True(WaitFor(Function() form.PORTD.Text = "11"))

        form.PORTB.Focus()
        form.PORTB.Text = "7"
        GiveBoard("portd=22")
        Assert.True(WaitFor(Function() form.PORTD.Text = "22"))
        Assert.Equal("7", form.PORTB.Text)

        form.rwButton.Focus()
        Assert.True(WaitFor(Function() form.PORTB.Text = "0"))
    End Sub

End Class
