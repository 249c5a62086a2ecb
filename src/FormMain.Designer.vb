<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SerialPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgressBarAP = New System.Windows.Forms.ProgressBar()
        Me.ProgressBarSC = New System.Windows.Forms.ProgressBar()
        Me.CheckBoxTop = New System.Windows.Forms.CheckBox()
        Me.ButtonGetCom = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxSC = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAP = New System.Windows.Forms.ComboBox()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'SerialPort2
        '
        Me.SerialPort2.PortName = "COM9"
        '
        'ButtonStart
        '
        Me.ButtonStart.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonStart.Location = New System.Drawing.Point(6, 6)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(75, 23)
        Me.ButtonStart.TabIndex = 0
        Me.ButtonStart.Text = "Start"
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        'ProgressBarAP
        '
        Me.ProgressBarAP.Location = New System.Drawing.Point(204, 52)
        Me.ProgressBarAP.Maximum = 1
        Me.ProgressBarAP.Name = "ProgressBarAP"
        Me.ProgressBarAP.Size = New System.Drawing.Size(75, 9)
        Me.ProgressBarAP.Step = 1
        Me.ProgressBarAP.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ProgressBarAP, "Data from AP Mount seen")
        '
        'ProgressBarSC
        '
        Me.ProgressBarSC.Location = New System.Drawing.Point(101, 52)
        Me.ProgressBarSC.Maximum = 1
        Me.ProgressBarSC.Name = "ProgressBarSC"
        Me.ProgressBarSC.Size = New System.Drawing.Size(75, 9)
        Me.ProgressBarSC.Step = 1
        Me.ProgressBarSC.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.ProgressBarSC, "Data from SkyChart III seen")
        '
        'CheckBoxTop
        '
        Me.CheckBoxTop.AutoSize = True
        Me.CheckBoxTop.Location = New System.Drawing.Point(322, 5)
        Me.CheckBoxTop.Name = "CheckBoxTop"
        Me.CheckBoxTop.Size = New System.Drawing.Size(15, 14)
        Me.CheckBoxTop.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CheckBoxTop, "Check to make window stay top most")
        Me.CheckBoxTop.UseVisualStyleBackColor = True
        '
        'ButtonGetCom
        '
        Me.ButtonGetCom.Location = New System.Drawing.Point(293, 25)
        Me.ButtonGetCom.Name = "ButtonGetCom"
        Me.ButtonGetCom.Size = New System.Drawing.Size(50, 36)
        Me.ButtonGetCom.TabIndex = 44
        Me.ButtonGetCom.Text = "List COMs"
        Me.ToolTip1.SetToolTip(Me.ButtonGetCom, "Show only COM ports found on system")
        Me.ButtonGetCom.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(98, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "SkyChart III"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(201, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Astro-Physics"
        '
        'ComboBoxSC
        '
        Me.ComboBoxSC.FormattingEnabled = True
        Me.ComboBoxSC.Location = New System.Drawing.Point(101, 25)
        Me.ComboBoxSC.MaxDropDownItems = 12
        Me.ComboBoxSC.Name = "ComboBoxSC"
        Me.ComboBoxSC.Size = New System.Drawing.Size(75, 21)
        Me.ComboBoxSC.TabIndex = 3
        '
        'ComboBoxAP
        '
        Me.ComboBoxAP.FormattingEnabled = True
        Me.ComboBoxAP.Location = New System.Drawing.Point(204, 25)
        Me.ComboBoxAP.MaxDropDownItems = 12
        Me.ComboBoxAP.Name = "ComboBoxAP"
        Me.ComboBoxAP.Size = New System.Drawing.Size(75, 21)
        Me.ComboBoxAP.TabIndex = 4
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(8, 35)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(33, 13)
        Me.LabelVersion.TabIndex = 5
        Me.LabelVersion.Text = "V0.0"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 68)
        Me.Controls.Add(Me.ButtonGetCom)
        Me.Controls.Add(Me.CheckBoxTop)
        Me.Controls.Add(Me.ProgressBarSC)
        Me.Controls.Add(Me.ProgressBarAP)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.ComboBoxAP)
        Me.Controls.Add(Me.ComboBoxSC)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonStart)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "MainPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.MainPos
        Me.Name = "FormMain"
        Me.Text = "SkyChart III to AP GTO Mounts"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents SerialPort2 As System.IO.Ports.SerialPort
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSC As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxAP As System.Windows.Forms.ComboBox
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBarAP As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressBarSC As System.Windows.Forms.ProgressBar
    Friend WithEvents CheckBoxTop As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonGetCom As System.Windows.Forms.Button

End Class
