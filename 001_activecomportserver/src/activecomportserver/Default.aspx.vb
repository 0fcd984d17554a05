Imports ACOMPORTLib

Namespace activecomportserver
Partial Public Class _Default
    Inherits System.Web.UI.Page

    ' Global ActiveXperts Serial COM Port server class
    Public _objComPort As ComPort

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' We only bring the user some common baudrates. Please have a look in the ActiveXperts manual for other 
        ' standard- and custom baudrates which are supported
        ' Note: When assigning 0 as value, the ActiveXperts server will not change the baudrate of the COM port
        '       which results into "Default"
        Dim strBaudrates() As String = {"Default", "110", "300", "600", "1200", "2400", "4800", "9600", "14400", "19200", _
         "38400", "56000", "57600", "115200", "128000", "230400", "256000", "460800", "921600"}
        Dim strBaudrate As Object


        ' Initialize ActiveX object variable
        _objComPort = New ComPortClass()

        ' Default HW Flow for COM Port server
        _objComPort.HardwareFlowControl = _objComPort.asFLOWCONTROL_DEFAULT

        ' Disable SW Flow for COM Port server
        _objComPort.SoftwareFlowControl = _objComPort.asFLOWCONTROL_DISABLE

        If (IsPostBack = False) Then

            ' Set path and name of ActiveXperts Serial COM Port logfile
            ' Path points to the temp folder of the hosting server
            _objComPort.LogFile = System.IO.Path.GetTempPath() + "ActiveXperts.Comport.log"

            ' Fill static- and dynamic values
            _ctlInfo.Text = "Build: " & _objComPort.Build & "; Module: " & _objComPort.Module

            ' Dynamic COM ports are fetched
            _ctlDevice.Items.Clear()
            For i As Integer = 0 To _objComPort.GetDeviceCount() - 1 Step 1
                _ctlDevice.Items.Add(_objComPort.GetDevice(i))
            Next

            ' Add COM1 ...COM8 explicitly, because these ports may be virtual and not readable with
            ' GetDeviceCount-method.
            For i As Integer = 1 To 8 Step 1
                _ctlDevice.Items.Add("COM" & i.ToString())
            Next

            ' Baudrate
            _ctlBaudrate.Items.Clear()
            For Each strBaudrate In strBaudrates
                _ctlBaudrate.Items.Add(strBaudrate)
            Next

            ' Default command
            _ctlCommand.Text = "ATI0"
        End If
    End Sub

    Protected Sub _ctlSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ctlSubmit.Click
        Dim nLastError As Integer
        Dim strResponse As String

        ' For every submit, reset Response
        _ctlResponse.Text = ""

        ' Write device and (maybe) baudrate
        _objComPort.Device = _ctlDevice.SelectedItem.Text
        If (_ctlBaudrate.SelectedItem.Text = "Default") Then
            _objComPort.BaudRate = 0
        Else
            _objComPort.BaudRate = Integer.Parse(_ctlBaudrate.SelectedItem.Value.ToString())
        End If

        ' Open the COM port
        _objComPort.Open()
        nLastError = _objComPort.LastError()

        ' Write the selected command to the COM port
        If (nLastError = 0) Then
            nLastError = WriteCommand(_ctlCommand.Text)
        End If

        ' Read the response from the COM port
        If (nLastError = 0) Then
            nLastError = ReadResponse(strResponse)
        End If

        ' Close connection in all cases
        _objComPort.Close()

        ' Show the result (return code)
        _ctlResult.Text = nLastError & ": " & _objComPort.GetErrorDescription(nLastError)
        ' and the response
        _ctlResponse.Text = strResponse

        ' Close ActiveX-objects
        _objComPort.Close()
    End Sub

    Private Function WriteCommand(ByVal strCommand) As Integer
        ' Write command to the serial COM port. You may or may not add specific overall- or slot delay.
        _objComPort.WriteString(strCommand)
        ' Return the last error
        WriteCommand = _objComPort.LastError()
    End Function


    Private Function ReadResponse(ByRef strResponse) As Integer
        Dim strReadString As String

        ' Initialize Response
        strResponse = ""

        ' We give the serial device some time to respond 
        _objComPort.Sleep(200)

        ' Read lines until a read returns "", which most times indicate a timeout on the serial port.
        Do
            strReadString = _objComPort.ReadString()
            If (strReadString <> "") Then
                ' Add Newline to the response
                strResponse = strResponse & vbCrLf & strReadString
            End If
        Loop Until ((_objComPort.LastError() <> 0) Or (strReadString = ""))

        ReadResponse = _objComPort.LastError()
    End Function

End Class
End Namespace
