Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' Drives Form1 through its own controls on the loopback device stand-in (/dev/ttyUSB0), which
' run.sh starts; the tests of this class run one at a time.
Public Class Form1Tests
    Implements IDisposable

    Private Const StandIn As String = "/dev/ttyUSB0"
    Private ReadOnly form As New ActivComport.Form1()
    Private ReadOnly logFile As String = Path.Combine(Path.GetTempPath(), "ActivComport.Tests.log")

    Public Sub New()
        File.Delete(logFile)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form.m_objComport.IsOpened Then Click("buttonClose")
        form.Dispose()
        File.Delete(logFile)
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Sub Click(ByVal name As String)
        Find(Of Button)(name).PerformClick()
    End Sub

    Private ReadOnly Property Result As String
        Get
            Return Find(Of Label)("textResult").Text
        End Get
    End Property

    Private ReadOnly Property Received As String()
        Get
            Return Find(Of ListBox)("listReceived").Items.Cast(Of String)().ToArray()
        End Get
    End Property

    ' Lets the form's timer tick until the condition holds or three seconds pass.
    Private Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(3)
        While Not condition() AndAlso Date.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Sub OpenOn(ByVal device As String)
        Find(Of ComboBox)("comboDevice").SelectedItem = device
        Find(Of TextBox)("textLogfile").Text = logFile
        Click("buttonOpen")
    End Sub

    Private Sub Submit(ByVal data As String)
        Find(Of TextBox)("textData").Text = data
        Click("buttonSend")
    End Sub

    <Fact>
    Public Sub Open_on_the_stand_in_enables_the_port_controls()
        Assert.Contains(StandIn, Find(Of ComboBox)("comboDevice").Items.Cast(Of String)())
        OpenOn(StandIn)
        Assert.Equal("ERROR: 0 : Success", Result)
        Assert.False(Find(Of Button)("buttonOpen").Enabled)
        For Each name As String In {"buttonClose", "buttonUpdate", "buttonSend", "textData", "listReceived", "checkCTS", "checkDTR"}
            Assert.True(Find(Of Control)(name).Enabled, name)
        Next
    End Sub

    <Fact>
    Public Sub Submit_shows_each_line_that_comes_back()
        OpenOn(StandIn)
        Submit("ATZ")
        WaitFor(Function() Received.Length = 1)
        Assert.Equal({"ATZ"}, Received)
        Submit("hello")
        WaitFor(Function() Received.Length = 1)
        Assert.Equal({"hello"}, Received)
    End Sub

    <Fact>
    Public Sub Update_applies_changed_settings_to_the_open_port()
        OpenOn(StandIn)
        Find(Of ComboBox)("comboSpeed").SelectedItem = "14400"
        Click("buttonUpdate")
        Assert.StartsWith("ERROR: 3 : ", Result)
        Find(Of ComboBox)("comboSpeed").SelectedItem = "19200"
        Find(Of ComboBox)("comboFormat").SelectedItem = "e,7,1"
        Click("buttonUpdate")
        Assert.Equal("ERROR: 0 : Success", Result)
        Submit("e71")
        WaitFor(Function() Received.Length = 1)
        Assert.Equal({"e71"}, Received)
        Find(Of ComboBox)("comboFormat").SelectedItem = "n,8,1"
        Click("buttonUpdate")
        Assert.Equal("ERROR: 0 : Success", Result)
        Assert.Equal({8, 1, 0}, {form.m_objComport.DataBits, form.m_objComport.StopBits, form.m_objComport.Parity})
    End Sub

    <Fact>
    Public Sub Close_puts_the_controls_back()
        OpenOn(StandIn)
        Click("buttonClose")
        Assert.Equal("ERROR: 0 : Success", Result)
        Assert.True(Find(Of Button)("buttonOpen").Enabled)
        Assert.False(Find(Of Button)("buttonClose").Enabled)
        Assert.False(Find(Of Button)("buttonSend").Enabled)
    End Sub

    <Fact>
    Public Sub Signals_report_the_outcome_and_lines_show_on_each_tick()
        OpenOn(StandIn)
        Find(Of CheckBox)("checkDTR").Checked = False
        Assert.Equal("ERROR: 1025 : Operating system error 25: Inappropriate ioctl for device", Result)
        Find(Of CheckBox)("checkCTS").Checked = True
        WaitFor(Function() Not Find(Of CheckBox)("checkCTS").Checked)
        Assert.False(Find(Of CheckBox)("checkCTS").Checked)
    End Sub

    <Fact>
    Public Sub View_opens_the_log_file_that_the_component_wrote()
        ' An opener in front of the desktop's own that notes what it was asked to open.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ActivComport.Tests.bin")).FullName
        Dim opened As String = Path.Combine(folder, "opened")
        File.Delete(opened)
        File.WriteAllText(Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & opened & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(folder, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder & ":" & Environment.GetEnvironmentVariable("PATH"))

        Find(Of TextBox)("textLogfile").Text = logFile
        Click("buttonView")
        Threading.Thread.Sleep(500)
        Assert.False(File.Exists(opened))

        OpenOn(StandIn)
        Click("buttonView")
        WaitFor(Function() File.Exists(opened))
        Assert.Equal(logFile, File.ReadAllText(opened).Trim())
        Assert.Contains("Open " & StandIn & ": 0 Success", File.ReadAllText(logFile))
    End Sub

    <Fact>
    Public Sub Open_on_a_device_that_does_not_exist_fails()
        OpenOn("COM1")
        Assert.Equal("ERROR: 1002 : Operating system error 2: No such file or directory", Result)
        Assert.True(Find(Of Button)("buttonOpen").Enabled)
        Assert.False(Find(Of Button)("buttonClose").Enabled)
    End Sub
End Class
