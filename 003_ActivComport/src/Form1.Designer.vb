Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents timer1 As System.Windows.Forms.Timer
    Friend WithEvents listReceived As System.Windows.Forms.ListBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents comboSWFlow As System.Windows.Forms.ComboBox
    Friend WithEvents comboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents buttonUpdate As System.Windows.Forms.Button
    Friend WithEvents label9 As System.Windows.Forms.Label
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents buttonClose As System.Windows.Forms.Button
    Friend WithEvents buttonOpen As System.Windows.Forms.Button
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents textResult As System.Windows.Forms.Label
    Friend WithEvents comboSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents comboDevice As System.Windows.Forms.ComboBox
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents textLogfile As System.Windows.Forms.TextBox
    Friend WithEvents checkRI As System.Windows.Forms.CheckBox
    Friend WithEvents checkDCD As System.Windows.Forms.CheckBox
    Friend WithEvents checkDSR As System.Windows.Forms.CheckBox
    Friend WithEvents buttonView As System.Windows.Forms.Button
    Friend WithEvents checkCTS As System.Windows.Forms.CheckBox
    Friend WithEvents label12 As System.Windows.Forms.Label
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents comboHWFlow As System.Windows.Forms.ComboBox
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents buttonSend As System.Windows.Forms.Button
    Friend WithEvents label10 As System.Windows.Forms.Label
    Friend WithEvents textData As System.Windows.Forms.TextBox
    Friend WithEvents checkDTR As System.Windows.Forms.CheckBox
    Private components As System.ComponentModel.IContainer
    Friend WithEvents checkRTS As System.Windows.Forms.CheckBox
    Friend WithEvents label11 As System.Windows.Forms.Label
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.comboSWFlow = New System.Windows.Forms.ComboBox
        Me.comboFormat = New System.Windows.Forms.ComboBox
        Me.buttonUpdate = New System.Windows.Forms.Button
        Me.label9 = New System.Windows.Forms.Label
        Me.label8 = New System.Windows.Forms.Label
        Me.buttonClose = New System.Windows.Forms.Button
        Me.buttonOpen = New System.Windows.Forms.Button
        Me.label3 = New System.Windows.Forms.Label
        Me.comboHWFlow = New System.Windows.Forms.ComboBox
        Me.comboSpeed = New System.Windows.Forms.ComboBox
        Me.label2 = New System.Windows.Forms.Label
        Me.comboDevice = New System.Windows.Forms.ComboBox
        Me.label1 = New System.Windows.Forms.Label
        Me.groupBox5 = New System.Windows.Forms.GroupBox
        Me.checkRI = New System.Windows.Forms.CheckBox
        Me.checkDCD = New System.Windows.Forms.CheckBox
        Me.checkDSR = New System.Windows.Forms.CheckBox
        Me.checkCTS = New System.Windows.Forms.CheckBox
        Me.label12 = New System.Windows.Forms.Label
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.buttonView = New System.Windows.Forms.Button
        Me.textLogfile = New System.Windows.Forms.TextBox
        Me.label7 = New System.Windows.Forms.Label
        Me.textResult = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.groupBox4 = New System.Windows.Forms.GroupBox
        Me.label6 = New System.Windows.Forms.Label
        Me.listReceived = New System.Windows.Forms.ListBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.label11 = New System.Windows.Forms.Label
        Me.checkRTS = New System.Windows.Forms.CheckBox
        Me.checkDTR = New System.Windows.Forms.CheckBox
        Me.label10 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.buttonSend = New System.Windows.Forms.Button
        Me.textData = New System.Windows.Forms.TextBox
        Me.groupBox1.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'timer1
        '
        Me.timer1.Enabled = True
        Me.timer1.Interval = 250
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        Me.Timer2.Interval = 200
        '
        'groupBox1
        '
        Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.comboSWFlow, Me.comboFormat, Me.buttonUpdate, Me.label9, Me.label8, Me.buttonClose, Me.buttonOpen, Me.label3, Me.comboHWFlow, Me.comboSpeed, Me.label2, Me.comboDevice, Me.label1})
        Me.groupBox1.Location = New System.Drawing.Point(4, 1)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(560, 98)
        Me.groupBox1.TabIndex = 44
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Device"
        '
        'comboSWFlow
        '
        Me.comboSWFlow.Location = New System.Drawing.Point(338, 64)
        Me.comboSWFlow.Name = "comboSWFlow"
        Me.comboSWFlow.Size = New System.Drawing.Size(128, 21)
        Me.comboSWFlow.TabIndex = 12
        '
        'comboFormat
        '
        Me.comboFormat.Location = New System.Drawing.Point(338, 40)
        Me.comboFormat.Name = "comboFormat"
        Me.comboFormat.Size = New System.Drawing.Size(128, 21)
        Me.comboFormat.TabIndex = 11
        '
        'buttonUpdate
        '
        Me.buttonUpdate.Location = New System.Drawing.Point(473, 64)
        Me.buttonUpdate.Name = "buttonUpdate"
        Me.buttonUpdate.Size = New System.Drawing.Size(80, 21)
        Me.buttonUpdate.TabIndex = 10
        Me.buttonUpdate.Text = "&Update"
        '
        'label9
        '
        Me.label9.Location = New System.Drawing.Point(249, 68)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(72, 16)
        Me.label9.TabIndex = 9
        Me.label9.Text = "&SW FlowCtrl:"
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(250, 45)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(80, 16)
        Me.label8.TabIndex = 8
        Me.label8.Text = "Data &Format:"
        '
        'buttonClose
        '
        Me.buttonClose.Location = New System.Drawing.Point(473, 40)
        Me.buttonClose.Name = "buttonClose"
        Me.buttonClose.Size = New System.Drawing.Size(80, 21)
        Me.buttonClose.TabIndex = 7
        Me.buttonClose.Text = "&Close"
        '
        'buttonOpen
        '
        Me.buttonOpen.Location = New System.Drawing.Point(473, 16)
        Me.buttonOpen.Name = "buttonOpen"
        Me.buttonOpen.Size = New System.Drawing.Size(80, 21)
        Me.buttonOpen.TabIndex = 6
        Me.buttonOpen.Text = "&Open"
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(15, 68)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(75, 14)
        Me.label3.TabIndex = 5
        Me.label3.Text = "&HW FlowCtrl:"
        '
        'comboHWFlow
        '
        Me.comboHWFlow.Location = New System.Drawing.Point(95, 64)
        Me.comboHWFlow.Name = "comboHWFlow"
        Me.comboHWFlow.Size = New System.Drawing.Size(128, 21)
        Me.comboHWFlow.TabIndex = 4
        '
        'comboSpeed
        '
        Me.comboSpeed.Location = New System.Drawing.Point(95, 40)
        Me.comboSpeed.Name = "comboSpeed"
        Me.comboSpeed.Size = New System.Drawing.Size(128, 21)
        Me.comboSpeed.TabIndex = 3
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(15, 45)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(56, 14)
        Me.label2.TabIndex = 2
        Me.label2.Text = "S&peed:"
        '
        'comboDevice
        '
        Me.comboDevice.DisplayMember = "scsd"
        Me.comboDevice.Location = New System.Drawing.Point(95, 16)
        Me.comboDevice.Name = "comboDevice"
        Me.comboDevice.Size = New System.Drawing.Size(371, 21)
        Me.comboDevice.TabIndex = 1
        Me.comboDevice.ValueMember = "scsd"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(15, 21)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(65, 14)
        Me.label1.TabIndex = 0
        Me.label1.Text = "&Name:"
        '
        'groupBox5
        '
        Me.groupBox5.Controls.AddRange(New System.Windows.Forms.Control() {Me.checkRI, Me.checkDCD, Me.checkDSR, Me.checkCTS})
        Me.groupBox5.Location = New System.Drawing.Point(4, 316)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Size = New System.Drawing.Size(560, 50)
        Me.groupBox5.TabIndex = 48
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "Hardware (Flow) Control Lines"
        '
        'checkRI
        '
        Me.checkRI.Location = New System.Drawing.Point(460, 16)
        Me.checkRI.Name = "checkRI"
        Me.checkRI.Size = New System.Drawing.Size(66, 24)
        Me.checkRI.TabIndex = 3
        Me.checkRI.Text = "RI"
        '
        'checkDCD
        '
        Me.checkDCD.Location = New System.Drawing.Point(338, 16)
        Me.checkDCD.Name = "checkDCD"
        Me.checkDCD.TabIndex = 2
        Me.checkDCD.Text = "DCD"
        '
        'checkDSR
        '
        Me.checkDSR.Location = New System.Drawing.Point(216, 16)
        Me.checkDSR.Name = "checkDSR"
        Me.checkDSR.TabIndex = 1
        Me.checkDSR.Text = "DSR"
        '
        'checkCTS
        '
        Me.checkCTS.Location = New System.Drawing.Point(94, 16)
        Me.checkCTS.Name = "checkCTS"
        Me.checkCTS.TabIndex = 0
        Me.checkCTS.Text = "CTS"
        '
        'label12
        '
        Me.label12.Location = New System.Drawing.Point(5, 447)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(559, 24)
        Me.label12.TabIndex = 49
        Me.label12.Text = "Source code for this application can be found in the 'Examples' folder in the ins" & _
        "tallation directory."
        '
        'groupBox3
        '
        Me.groupBox3.Controls.AddRange(New System.Windows.Forms.Control() {Me.buttonView, Me.textLogfile, Me.label7, Me.textResult, Me.label4})
        Me.groupBox3.Location = New System.Drawing.Point(4, 368)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(560, 74)
        Me.groupBox3.TabIndex = 46
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Result and Logging"
        '
        'buttonView
        '
        Me.buttonView.Location = New System.Drawing.Point(472, 42)
        Me.buttonView.Name = "buttonView"
        Me.buttonView.Size = New System.Drawing.Size(80, 21)
        Me.buttonView.TabIndex = 4
        Me.buttonView.Text = "&View"
        '
        'textLogfile
        '
        Me.textLogfile.Location = New System.Drawing.Point(95, 42)
        Me.textLogfile.Name = "textLogfile"
        Me.textLogfile.Size = New System.Drawing.Size(371, 20)
        Me.textLogfile.TabIndex = 3
        Me.textLogfile.Text = "C:\ActiveComport.txt"
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(15, 45)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(100, 15)
        Me.label7.TabIndex = 2
        Me.label7.Text = "&Logfile:"
        '
        'textResult
        '
        Me.textResult.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.textResult.ForeColor = System.Drawing.Color.Black
        Me.textResult.Location = New System.Drawing.Point(95, 19)
        Me.textResult.Name = "textResult"
        Me.textResult.Size = New System.Drawing.Size(457, 20)
        Me.textResult.TabIndex = 1
        Me.textResult.Text = "(none)"
        '
        'label4
        '
        Me.label4.ForeColor = System.Drawing.Color.Black
        Me.label4.Location = New System.Drawing.Point(15, 21)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(40, 16)
        Me.label4.TabIndex = 0
        Me.label4.Text = "Res&ult:"
        '
        'groupBox4
        '
        Me.groupBox4.Controls.AddRange(New System.Windows.Forms.Control() {Me.label6, Me.listReceived})
        Me.groupBox4.Location = New System.Drawing.Point(4, 181)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(560, 133)
        Me.groupBox4.TabIndex = 47
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Receive"
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(15, 24)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(67, 23)
        Me.label6.TabIndex = 1
        Me.label6.Text = "Received:"
        '
        'listReceived
        '
        Me.listReceived.Location = New System.Drawing.Point(95, 20)
        Me.listReceived.Name = "listReceived"
        Me.listReceived.Size = New System.Drawing.Size(456, 95)
        Me.listReceived.TabIndex = 0
        '
        'groupBox2
        '
        Me.groupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.label11, Me.checkRTS, Me.checkDTR, Me.label10, Me.label5, Me.buttonSend, Me.textData})
        Me.groupBox2.Location = New System.Drawing.Point(4, 101)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(560, 79)
        Me.groupBox2.TabIndex = 45
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Send"
        '
        'label11
        '
        Me.label11.Location = New System.Drawing.Point(220, 43)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(331, 30)
        Me.label11.TabIndex = 6
        Me.label11.Text = "(signals can be used to set a flow control line, independent from flow control. S" & _
        "ignals are for advanced use only)"
        '
        'checkRTS
        '
        Me.checkRTS.Location = New System.Drawing.Point(148, 41)
        Me.checkRTS.Name = "checkRTS"
        Me.checkRTS.TabIndex = 5
        Me.checkRTS.Text = "RTS"
        '
        'checkDTR
        '
        Me.checkDTR.Location = New System.Drawing.Point(95, 41)
        Me.checkDTR.Name = "checkDTR"
        Me.checkDTR.TabIndex = 4
        Me.checkDTR.Text = "DTR"
        '
        'label10
        '
        Me.label10.Location = New System.Drawing.Point(15, 46)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(56, 17)
        Me.label10.TabIndex = 3
        Me.label10.Text = "Si&gnals:"
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(15, 20)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(60, 23)
        Me.label5.TabIndex = 2
        Me.label5.Text = "D&ata:"
        '
        'buttonSend
        '
        Me.buttonSend.Location = New System.Drawing.Point(473, 17)
        Me.buttonSend.Name = "buttonSend"
        Me.buttonSend.Size = New System.Drawing.Size(80, 21)
        Me.buttonSend.TabIndex = 1
        Me.buttonSend.Text = "&Submit"
        '
        'textData
        '
        Me.textData.Location = New System.Drawing.Point(95, 17)
        Me.textData.Name = "textData"
        Me.textData.Size = New System.Drawing.Size(371, 20)
        Me.textData.TabIndex = 0
        Me.textData.Text = "ATZ"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(569, 468)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.groupBox5, Me.label12, Me.groupBox3, Me.groupBox4, Me.groupBox2, Me.groupBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "ActiveComport Serial Port Toolkit - Demo"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
