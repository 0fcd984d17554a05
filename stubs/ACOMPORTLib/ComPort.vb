' Stand-in for the serial-port COM component that the programs import as ACOMPORTLib, which
' can't be had here. It drives the named device through Mono's native serial helpers and libc.
Imports System.IO.Ports
Imports System.Runtime.InteropServices

<CoClass(GetType(ComPortClass))>
Public Interface ComPort
    Property Device As String
    Property BaudRate As Integer
    Property HardwareFlowControl As Integer
    Property SoftwareFlowControl As Integer
    Property DataBits As Integer
    Property StopBits As Integer
    Property Parity As Integer
    Property ComTimeout As Integer
    Property LogFile As String
    ReadOnly Property LastError As Integer
    ReadOnly Property IsOpened As Boolean
    ReadOnly Property Build As String
    ReadOnly Property [Module] As String
    ReadOnly Property asFLOWCONTROL_DEFAULT As Integer
    ReadOnly Property asFLOWCONTROL_DISABLE As Integer
    ReadOnly Property asDATABITS_DEFAULT As Integer
    ReadOnly Property asDATABITS_7 As Integer
    ReadOnly Property asDATABITS_8 As Integer
    ReadOnly Property asSTOPBITS_DEFAULT As Integer
    ReadOnly Property asSTOPBITS_1 As Integer
    ReadOnly Property asPARITY_DEFAULT As Integer
    ReadOnly Property asPARITY_EVEN As Integer
    ReadOnly Property asPARITY_NONE As Integer
    Function GetDeviceCount() As Integer
    Function GetDevice(ByVal index As Integer) As String
    Sub Open()
    Sub Close()
    Sub UpdateCom()
    Sub WriteString(ByVal text As String)
    Function ReadString() As String
    Function GetErrorDescription(ByVal code As Integer) As String
    Sub Sleep(ByVal milliseconds As Integer)
    Function QueryCTS() As Boolean
    Function QueryDSR() As Boolean
    Function QueryDCD() As Boolean
    Function QueryRI() As Boolean
    Sub RaiseDTR(ByVal value As Integer)
    Sub RaiseRTS(ByVal value As Integer)
End Interface

Public Class ComPortClass
    Implements ComPort

    ' Error codes of this stand-in; an operating system error n is reported as OS_ERROR + n.
    Private Const ERR_NOTOPENED As Integer = 1
    Private Const ERR_ALREADYOPENED As Integer = 2
    Private Const ERR_SETTINGS As Integer = 3
    Private Const ERR_TIMEOUT As Integer = 4
    Private Const OS_ERROR As Integer = 1000

    Private Const DEFAULT_BAUDRATE As Integer = 9600
    Private Const TIOCMGET As Integer = &H5415, TIOCMBIS As Integer = &H5416, TIOCMBIC As Integer = &H5417
    Private Const TIOCM_DTR As Integer = &H2, TIOCM_RTS As Integer = &H4, TIOCM_CTS As Integer = &H20
    Private Const TIOCM_CAR As Integer = &H40, TIOCM_RNG As Integer = &H80, TIOCM_DSR As Integer = &H100

    Private Shared ReadOnly Latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)

    Private m_fd As Integer = -1
    Private m_lastError As Integer
    Private m_devices As List(Of String)
    Private m_received As New Text.StringBuilder()

    Public Property Device As String = "" Implements ComPort.Device
    Public Property BaudRate As Integer Implements ComPort.BaudRate
    Public Property HardwareFlowControl As Integer Implements ComPort.HardwareFlowControl
    Public Property SoftwareFlowControl As Integer Implements ComPort.SoftwareFlowControl
    Public Property DataBits As Integer Implements ComPort.DataBits
    Public Property StopBits As Integer Implements ComPort.StopBits
    Public Property Parity As Integer Implements ComPort.Parity
    Public Property ComTimeout As Integer = 1000 Implements ComPort.ComTimeout
    Public Property LogFile As String = "" Implements ComPort.LogFile

    Public ReadOnly Property LastError As Integer Implements ComPort.LastError
        Get
            Return m_lastError
        End Get
    End Property

    Public ReadOnly Property IsOpened As Boolean Implements ComPort.IsOpened
        Get
            Return m_fd >= 0
        End Get
    End Property

    Public ReadOnly Property Build As String Implements ComPort.Build
        Get
            Return GetType(ComPortClass).Assembly.GetName().Version.ToString()
        End Get
    End Property

    Public ReadOnly Property [Module] As String Implements ComPort.Module
        Get
            Return GetType(ComPortClass).Assembly.Location
        End Get
    End Property

    ' Flow control: 0 default, 1 disabled, 2 enabled. Data format: 0 means 8 data bits, one
    ' stop bit and no parity; other values are those of System.IO.Ports.
    Public ReadOnly Property asFLOWCONTROL_DEFAULT As Integer = 0 Implements ComPort.asFLOWCONTROL_DEFAULT
    Public ReadOnly Property asFLOWCONTROL_DISABLE As Integer = 1 Implements ComPort.asFLOWCONTROL_DISABLE
    Public ReadOnly Property asDATABITS_DEFAULT As Integer = 0 Implements ComPort.asDATABITS_DEFAULT
    Public ReadOnly Property asDATABITS_7 As Integer = 7 Implements ComPort.asDATABITS_7
    Public ReadOnly Property asDATABITS_8 As Integer = 8 Implements ComPort.asDATABITS_8
    Public ReadOnly Property asSTOPBITS_DEFAULT As Integer = 0 Implements ComPort.asSTOPBITS_DEFAULT
    Public ReadOnly Property asSTOPBITS_1 As Integer = System.IO.Ports.StopBits.One Implements ComPort.asSTOPBITS_1
    Public ReadOnly Property asPARITY_DEFAULT As Integer = 0 Implements ComPort.asPARITY_DEFAULT
    Public ReadOnly Property asPARITY_EVEN As Integer = System.IO.Ports.Parity.Even Implements ComPort.asPARITY_EVEN
    Public ReadOnly Property asPARITY_NONE As Integer = System.IO.Ports.Parity.None Implements ComPort.asPARITY_NONE

    ' The machine's serial devices, less those that serve as its console.
    Public Function GetDeviceCount() As Integer Implements ComPort.GetDeviceCount
        Dim consoles As New List(Of String)
        If IO.File.Exists("/proc/consoles") Then
            For Each line As String In IO.File.ReadAllLines("/proc/consoles")
                consoles.Add("/dev/" & line.Split(" "c)(0))
            Next
        End If
        m_devices = SerialPort.GetPortNames().Except(consoles).OrderBy(Function(name) name).ToList()
        m_lastError = 0
        Return m_devices.Count
    End Function

    Public Function GetDevice(ByVal index As Integer) As String Implements ComPort.GetDevice
        If m_devices Is Nothing Then GetDeviceCount()
        m_lastError = 0
        Return If(index >= 0 And index < m_devices.Count, m_devices(index), "")
    End Function

    Public Sub Open() Implements ComPort.Open
        If IsOpened Then
            m_lastError = ERR_ALREADYOPENED
        Else
            m_fd = open_serial(Device)
            If m_fd < 0 Then
                m_lastError = OS_ERROR + Marshal.GetLastWin32Error()
            ElseIf ApplySettings() Then
                m_received.Clear()
            Else
                close_serial(m_fd)
                m_fd = -1
            End If
        End If
        Log("Open " & Device)
    End Sub

    Public Sub Close() Implements ComPort.Close
        If IsOpened Then
            close_serial(m_fd)
            m_fd = -1
            m_lastError = 0
        Else
            m_lastError = ERR_NOTOPENED
        End If
        Log("Close")
    End Sub

    Public Sub UpdateCom() Implements ComPort.UpdateCom
        If IsOpened Then ApplySettings() Else m_lastError = ERR_NOTOPENED
        Log("UpdateCom")
    End Sub

    ' Sends the text and a carriage return.
    Public Sub WriteString(ByVal text As String) Implements ComPort.WriteString
        If IsOpened Then
            Dim data As Byte() = Latin1.GetBytes(text & vbCr)
            m_lastError = If(write_serial(m_fd, data, 0, data.Length, ComTimeout) = 0, 0, OS_ERROR + Marshal.GetLastWin32Error())
        Else
            m_lastError = ERR_NOTOPENED
        End If
        Log("WriteString " & text)
    End Sub

    ' Returns the next line without its line end, skipping empty lines. Text that arrived without
    ' a line end is returned when ComTimeout runs out; when nothing arrived, "" and ERR_TIMEOUT.
    Public Function ReadString() As String Implements ComPort.ReadString
        Dim line As String = Nothing
        If Not IsOpened Then
            m_lastError = ERR_NOTOPENED
            line = ""
        Else
            m_lastError = 0
            Dim deadline As Date = Date.UtcNow.AddMilliseconds(ComTimeout)
            Do
                line = TakeLine(False)
                If line IsNot Nothing Then Exit Do
                Dim remaining As Integer = CInt(Math.Max(0, (deadline - Date.UtcNow).TotalMilliseconds))
                Dim pollError As Integer
                If remaining = 0 OrElse Not poll_serial(m_fd, pollError, remaining) Then
                    line = TakeLine(True)
                    If line = "" Then m_lastError = ERR_TIMEOUT
                    Exit Do
                End If
                Dim buffer(255) As Byte
                Dim count As Integer = read_serial(m_fd, buffer, 0, buffer.Length)
                If count < 0 Then
                    m_lastError = OS_ERROR + Marshal.GetLastWin32Error()
                    line = ""
                    Exit Do
                End If
                m_received.Append(Latin1.GetString(buffer, 0, count))
            Loop
        End If
        Log("ReadString " & line)
        Return line
    End Function

    Public Function GetErrorDescription(ByVal code As Integer) As String Implements ComPort.GetErrorDescription
        Select Case code
            Case 0 : Return "Success"
            Case ERR_NOTOPENED : Return "The port is not opened"
            Case ERR_ALREADYOPENED : Return "The port is already opened"
            Case ERR_SETTINGS : Return "The device does not accept these port settings"
            Case ERR_TIMEOUT : Return "Timeout: no data received"
            Case Is > OS_ERROR : Return "Operating system error " & (code - OS_ERROR) & ": " & Marshal.PtrToStringAnsi(strerror(code - OS_ERROR))
            Case Else : Return "Unknown error"
        End Select
    End Function

    Public Sub Sleep(ByVal milliseconds As Integer) Implements ComPort.Sleep
        Threading.Thread.Sleep(milliseconds)
    End Sub

    Public Function QueryCTS() As Boolean Implements ComPort.QueryCTS
        Return QueryLine(TIOCM_CTS)
    End Function

    Public Function QueryDSR() As Boolean Implements ComPort.QueryDSR
        Return QueryLine(TIOCM_DSR)
    End Function

    Public Function QueryDCD() As Boolean Implements ComPort.QueryDCD
        Return QueryLine(TIOCM_CAR)
    End Function

    Public Function QueryRI() As Boolean Implements ComPort.QueryRI
        Return QueryLine(TIOCM_RNG)
    End Function

    Public Sub RaiseDTR(ByVal value As Integer) Implements ComPort.RaiseDTR
        SetLine(TIOCM_DTR, value)
        Log("RaiseDTR " & value)
    End Sub

    Public Sub RaiseRTS(ByVal value As Integer) Implements ComPort.RaiseRTS
        SetLine(TIOCM_RTS, value)
        Log("RaiseRTS " & value)
    End Sub

    ' Leaves LastError as it was.
    Private Function QueryLine(ByVal bit As Integer) As Boolean
        Dim lines As Integer
        Return IsOpened AndAlso ioctl(m_fd, TIOCMGET, lines) = 0 AndAlso (lines And bit) <> 0
    End Function

    Private Sub SetLine(ByVal bit As Integer, ByVal value As Integer)
        If Not IsOpened Then
            m_lastError = ERR_NOTOPENED
        ElseIf ioctl(m_fd, If(value <> 0, TIOCMBIS, TIOCMBIC), bit) = 0 Then
            m_lastError = 0
        Else
            m_lastError = OS_ERROR + Marshal.GetLastWin32Error()
        End If
    End Sub

    Private Function ApplySettings() As Boolean
        Dim hardware As Boolean = (HardwareFlowControl = 2), software As Boolean = (SoftwareFlowControl = 2)
        Dim flow As Handshake = If(hardware, If(software, Handshake.RequestToSendXOnXOff, Handshake.RequestToSend),
                                   If(software, Handshake.XOnXOff, Handshake.None))
        Dim ok As Boolean = set_attributes(m_fd, If(BaudRate = 0, DEFAULT_BAUDRATE, BaudRate), CType(Parity, Parity),
                                           If(DataBits = 0, asDATABITS_8, DataBits), CType(If(StopBits = 0, asSTOPBITS_1, StopBits), StopBits), flow)
        m_lastError = If(ok, 0, ERR_SETTINGS)
        Return ok
    End Function

    ' Takes the next non-empty line out of what was received; with all, also text with no line end.
    Private Function TakeLine(ByVal all As Boolean) As String
        Dim text As String = m_received.ToString().TrimStart(ControlChars.Cr, ControlChars.Lf)
        Dim lineEnd As Integer = text.IndexOfAny({ControlChars.Cr, ControlChars.Lf})
        If lineEnd < 0 AndAlso Not all Then
            m_received = New Text.StringBuilder(text)
            Return Nothing
        End If
        If lineEnd < 0 Then lineEnd = text.Length
        m_received = New Text.StringBuilder(text.Substring(lineEnd))
        Return text.Substring(0, lineEnd)
    End Function

    ' A log that can't be written doesn't change the result.
    Private Sub Log(ByVal operation As String)
        If LogFile = "" Then Return
        Try
            IO.File.AppendAllText(LogFile, Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & operation & ": " &
                                  m_lastError & " " & GetErrorDescription(m_lastError) & Environment.NewLine)
        Catch ex As Exception
        End Try
    End Sub

    <DllImport("MonoPosixHelper", SetLastError:=True)>
    Private Shared Function open_serial(ByVal name As String) As Integer
    End Function

    <DllImport("MonoPosixHelper", SetLastError:=True)>
    Private Shared Function set_attributes(ByVal fd As Integer, ByVal baudRate As Integer, ByVal parity As Parity,
                                           ByVal dataBits As Integer, ByVal stopBits As StopBits, ByVal handshake As Handshake) As Boolean
    End Function

    <DllImport("MonoPosixHelper", SetLastError:=True)>
    Private Shared Function write_serial(ByVal fd As Integer, ByVal buffer As Byte(), ByVal offset As Integer,
                                         ByVal count As Integer, ByVal timeout As Integer) As Integer
    End Function

    <DllImport("MonoPosixHelper", SetLastError:=True)>
    Private Shared Function poll_serial(ByVal fd As Integer, ByRef [error] As Integer, ByVal timeout As Integer) As Boolean
    End Function

    <DllImport("MonoPosixHelper", SetLastError:=True)>
    Private Shared Function read_serial(ByVal fd As Integer, ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
    End Function

    <DllImport("MonoPosixHelper")>
    Private Shared Function close_serial(ByVal fd As Integer) As Integer
    End Function

    <DllImport("libc", SetLastError:=True)>
    Private Shared Function ioctl(ByVal fd As Integer, ByVal request As Integer, ByRef arg As Integer) As Integer
    End Function

    <DllImport("libc")>
    Private Shared Function strerror(ByVal code As Integer) As IntPtr
    End Function
End Class
