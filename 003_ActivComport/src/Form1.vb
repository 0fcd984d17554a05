Partial Public Class Form1

    Public m_objComport As ACOMPORTLib.ComPort
    Public m_bPortOpened As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim nIndex As Integer

        'REM Initialize the COM Port Object
        m_objComport = New ACOMPORTLib.ComPortClass()

        'REM Populate device list
        For nIndex = 0 To m_objComport.GetDeviceCount - 1
            ' Devices reported by the component come first, so index 0 is the first reported
            ' device when there is one.
            comboDevice.Items.Add(m_objComport.GetDevice(nIndex))
        Next

        'REM Add a few extra COM ports
        nIndex = 1

        ' Adds COM1 to COM9 after the reported devices. When GetDeviceCount is 0, the default
        ' selection below is COM1.
        While (nIndex < 10)
            comboDevice.Items.Add("COM" + nIndex.ToString())
            nIndex = nIndex + 1
        End While

        'REM Set default device
        comboDevice.SelectedIndex = 0

        'REM Populate speed
        comboSpeed.Items.Add("Default")
        comboSpeed.Items.Add("1200")
        comboSpeed.Items.Add("2400")
        comboSpeed.Items.Add("4800")
        comboSpeed.Items.Add("9600")
        comboSpeed.Items.Add("14400")
        comboSpeed.Items.Add("19200")
        comboSpeed.Items.Add("28800")
        comboSpeed.Items.Add("38400")
        comboSpeed.Items.Add("56000")
        comboSpeed.Items.Add("57600")
        comboSpeed.Items.Add("115200")
        comboSpeed.Items.Add("128000")

        'REM Set default speed
        comboSpeed.SelectedIndex = 0

        'REM Populate software flow control
        comboSWFlow.Items.Add("Default")
        comboSWFlow.Items.Add("Disabled")
        comboSWFlow.Items.Add("Enabled")

        'REM Set default software flow control
        comboSWFlow.SelectedIndex = 0

        'REM Populate hardware flow control
        comboHWFlow.Items.Add("Default")
        comboHWFlow.Items.Add("Disabled")
        comboHWFlow.Items.Add("Enabled")

        'REM Set default hardware flow control
        comboHWFlow.SelectedIndex = 0

        'REM Populate data format
        comboFormat.Items.Add("Default")
        comboFormat.Items.Add("n,8,1")
        comboFormat.Items.Add("e,7,1")

        'REM Set default data format
        comboFormat.SelectedIndex = 0

        ' This must run after the port object is created, because it reads IsOpened.
        EnableControls()


    End Sub

    Private Sub EnableControls()
        buttonOpen.Enabled = Not m_objComport.IsOpened
        buttonClose.Enabled = (m_objComport.IsOpened <> 0)
        buttonUpdate.Enabled = (m_objComport.IsOpened <> 0)
        buttonSend.Enabled = (m_objComport.IsOpened <> 0)
        textData.Enabled = (m_objComport.IsOpened <> 0)
        listReceived.Enabled = (m_objComport.IsOpened <> 0)
        checkCTS.Enabled = (m_objComport.IsOpened <> 0)
        checkDSR.Enabled = (m_objComport.IsOpened <> 0)
        checkDCD.Enabled = (m_objComport.IsOpened <> 0)
        checkRI.Enabled = (m_objComport.IsOpened <> 0)
        checkDTR.Enabled = (m_objComport.IsOpened <> 0)
        checkRTS.Enabled = (m_objComport.IsOpened <> 0)
        ' Setting these raises CheckedChanged only when the value changes. If the port is open,
        ' that change calls RaiseDTR or RaiseRTS.
        checkDTR.Checked = True
        checkRTS.Checked = True
    End Sub

    'Do some timers here
    Private Sub timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer1.Tick

        Dim sReadString As String

        ' timer1 is enabled in the designer at 250 ms, so ticks arrive while the port is closed
        ' too.
        If m_objComport.IsOpened Then
            'REM Get pending string (if available)
            sReadString = m_objComport.ReadString()

            checkCTS.Checked = (m_objComport.QueryCTS() = True)
            checkDSR.Checked = (m_objComport.QueryDSR() = True)
            checkDCD.Checked = (m_objComport.QueryDCD() = True)
            checkRI.Checked = (m_objComport.QueryRI() = True)

            ' Empty reads and reads with a nonzero LastError are dropped.
            If (m_objComport.LastError = 0) And (sReadString <> "") Then
                listReceived.Items.Add(sReadString)
            End If
        End If

    End Sub

    'REM Retrieve result
    Private Function GetResult() As Object

        ' This runs after every port call, so success also shows, as "ERROR: 0 : " plus the
        ' description.
        GetResult = m_objComport.LastError
        textResult.Text = "ERROR: " + m_objComport.LastError.ToString + " : " + m_objComport.GetErrorDescription(m_objComport.LastError)

    End Function

    'REM Retrieve user selected settings
    Private Sub RetrieveSettings()
        m_objComport.Device = comboDevice.SelectedItem.ToString
        m_objComport.LogFile = textLogfile.Text
        ' Index 0 is "Default", the only speed entry that Integer.Parse would reject, so it is
        ' sent as 0.
        If comboSpeed.SelectedIndex = 0 Then
            m_objComport.BaudRate() = 0
        Else
            m_objComport.BaudRate() = Integer.Parse(comboSpeed.SelectedItem.ToString)
        End If

        ' The index is passed as is (0 Default, 1 Disabled, 2 Enabled), so the item order in
        ' Form1_Load must be kept.
        m_objComport.HardwareFlowControl = comboHWFlow.SelectedIndex
        m_objComport.SoftwareFlowControl = comboSWFlow.SelectedIndex

        ' This matches on Text. If the user types any other value, none of the three branches runs
        ' and the previous format stays.
        If (comboFormat.Text = "Default") Then
            m_objComport.DataBits = m_objComport.asDATABITS_DEFAULT
            m_objComport.StopBits = m_objComport.asSTOPBITS_DEFAULT
            m_objComport.Parity = m_objComport.asPARITY_DEFAULT
        End If

        If (comboFormat.Text = "n,8,1") Then
            m_objComport.DataBits = m_objComport.asDATABITS_8
            m_objComport.StopBits = m_objComport.asSTOPBITS_1
            m_objComport.Parity = m_objComport.asPARITY_NONE
        End If

        If (comboFormat.Text = "e,7,1") Then
            m_objComport.DataBits = m_objComport.asDATABITS_7
            m_objComport.StopBits = m_objComport.asSTOPBITS_1
            m_objComport.Parity = m_objComport.asPARITY_EVEN
        End If

        m_objComport.ComTimeout = 50

    End Sub

    'REM Open the Port
    Private Sub buttonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonOpen.Click

        'REM Retrieve settings to set parameters
        RetrieveSettings()

        'REM Set the logfile parameter
        m_objComport.LogFile = textLogfile.Text

        'REM Open the port
        m_objComport.Open()

        'REM Retrieve the result
        GetResult()

        'REM Enable/disable controls
        EnableControls()

        'REM Clear received box
        listReceived.Items.Clear()

    End Sub

    'REM Close the port
    Private Sub buttonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonClose.Click
        'REM Close the port 
        m_objComport.Close()

        'REM Retrieve the result
        GetResult()

        'REM Enable/disable controls
        EnableControls()

        'REM Port is closed
        m_bPortOpened = False

    End Sub

    'REM Update the port settings
    Private Sub buttonUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonUpdate.Click

        'REM Retrieve the settings
        RetrieveSettings()

        'REM Update the port
        m_objComport.UpdateCom()

        'REM Retrieve the result
        GetResult()

    End Sub

    Private Sub checkDTR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkDTR.CheckedChanged
        If m_objComport.IsOpened Then
            ' In VB, CType(True, Integer) is -1, so a checked box passes -1 and an unchecked box
            ' passes 0.
            m_objComport.RaiseDTR(CType(checkDTR.Checked, Integer))
            GetResult()
        End If
    End Sub

    Private Sub checkRTS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkRTS.CheckedChanged
        If m_objComport.IsOpened Then
            m_objComport.RaiseRTS(CType(checkRTS.Checked, Integer))
            GetResult()
        End If
    End Sub

    'REM Send the data, and clear the output
    Private Sub buttonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonSend.Click

        If m_objComport.IsOpened Then

            m_objComport.WriteString(textData.Text)
            ' The Forms timer ticks on this thread, so no read lands between the clear and the
            ' write. The list then shows only text read after this send.
            listReceived.Items.Clear()

            GetResult()

        End If

    End Sub

    Private Sub buttonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonView.Click

        ' Without this check, Process.Start would fail on a missing file. It opens the file with
        ' its associated program.
        If System.IO.File.Exists(textLogfile.Text) Then
            ' Mono's shell execute can't open a document, so on Unix the desktop's opener is
            ' started with the file's full path.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                System.Diagnostics.Process.Start("xdg-open", """" & System.IO.Path.GetFullPath(textLogfile.Text) & """")
            Else
                System.Diagnostics.Process.Start(textLogfile.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Windows Forms and the COM port object need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

End Class
