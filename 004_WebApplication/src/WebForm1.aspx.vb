Imports System.Web.UI

Imports ACOMPORTLib

Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents textCommand As System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents textResponse As System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents comboDevice As System.Web.UI.HtmlControls.HtmlSelect
    Protected WithEvents Form1 As System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents textResult As System.Web.UI.HtmlControls.HtmlTextArea

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Public m_objComPort As ComPort

    ''' <summary>
    ''' Runs on every request, postbacks included, so the port object and device list are rebuilt
    ''' before Button1_Click runs.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_objComPort = New ComPort
        Dim Index As Integer

        'determine port number(s) of available ACL device(s)
        comboDevice.Items.Clear()
        For Index = 0 To m_objComPort.GetDeviceCount() - 1
            comboDevice.Items.Add(m_objComPort.GetDevice(Index))
        Next Index

        'add the serial ports
        For Index = 1 To 8
            ' COM1 to COM8 are always listed, whether or not those ports exist.
            comboDevice.Items.Add("COM" & Index.ToString)
        Next Index

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lLastError As Object

        ' The raw posted value is used only if it matches an entry rebuilt in Page_Load, so Device
        ' only ever gets a listed name.
        Dim strDevice As String = Request.Form(comboDevice.UniqueID)   'get ACL device selected form combo box
        If strDevice Is Nothing OrElse comboDevice.Items.FindByValue(strDevice) Is Nothing Then
            textResult.Value = "ERROR ( unknown device )"
            Exit Sub
        End If

        m_objComPort.Device = strDevice
        m_objComPort.BaudRate = 9600
        m_objComPort.ComTimeout = 500
        m_objComPort.LogFile = "C:\ComLog.txt"

        'open the ACL device connection
        m_objComPort.Open()

        'check for failure
        lLastError = m_objComPort.LastError
        ' Zero means the port opened. Any other code is shown with its description.
        If lLastError = 0 Then
            textResult.Value = "SUCCESS"
        Else
            textResult.Value = "ERROR " & lLastError & " ( " & m_objComPort.GetErrorDescription(lLastError) & " )"
        End If

        If m_objComPort.IsOpened() = True Then
            'open connection okay so write given texString
            m_objComPort.WriteString(textCommand.Value)

            ' Cleared so only this command's replies appear.
            textResponse.Value = ""

            'read response
            While m_objComPort.LastError = 0
                ' Reads repeat until LastError turns nonzero, so a failed write skips reading
                ' entirely. Each line is shown with CR LF appended.
                textResponse.Value += m_objComPort.ReadString & Chr(13) & Chr(10)
            End While

            'close connection to ACL device
            m_objComPort.Close()
        End If
    End Sub
End Class
