<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.buttonConnect = New System.Windows.Forms.Button()
        Me.buttonChoose = New System.Windows.Forms.Button()
        Me.LabelDriverVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonFocusStop = New System.Windows.Forms.Button()
        Me.ButtonFocusOut = New System.Windows.Forms.Button()
        Me.ButtonFocusIn = New System.Windows.Forms.Button()
        Me.ButtonProp = New System.Windows.Forms.Button()
        Me.ButtonFocusPos = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelMoving = New System.Windows.Forms.Label()
        Me.ButtonFocusSet = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumericUpDownMoveSize = New System.Windows.Forms.NumericUpDown()
        Me.TimerIsMoving = New System.Windows.Forms.Timer(Me.components)
        Me.LabelMaxStep = New System.Windows.Forms.Label()
        Me.LabelVer = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NumericUpDownIncDec = New System.Windows.Forms.NumericUpDown()
        Me.ButtonKeyboardDummy = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labelDriverId = New System.Windows.Forms.Label()
        Me.ButtonStepInc = New System.Windows.Forms.Button()
        Me.ButtonStepDec = New System.Windows.Forms.Button()
        Me.CheckBoxRev = New System.Windows.Forms.CheckBox()
        Me.LabelKey = New System.Windows.Forms.Label()
        Me.TextBoxPos = New System.Windows.Forms.MaskedTextBox()
        CType(Me.NumericUpDownMoveSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownIncDec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buttonConnect
        '
        Me.buttonConnect.Location = New System.Drawing.Point(369, 36)
        Me.buttonConnect.Name = "buttonConnect"
        Me.buttonConnect.Size = New System.Drawing.Size(84, 23)
        Me.buttonConnect.TabIndex = 4
        Me.buttonConnect.Text = "Connect"
        Me.buttonConnect.UseVisualStyleBackColor = True
        '
        'buttonChoose
        '
        Me.buttonChoose.Location = New System.Drawing.Point(369, 7)
        Me.buttonChoose.Name = "buttonChoose"
        Me.buttonChoose.Size = New System.Drawing.Size(84, 23)
        Me.buttonChoose.TabIndex = 3
        Me.buttonChoose.Text = "Choose"
        Me.buttonChoose.UseVisualStyleBackColor = True
        '
        'LabelDriverVersion
        '
        Me.LabelDriverVersion.AutoSize = True
        Me.LabelDriverVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDriverVersion.Location = New System.Drawing.Point(14, 18)
        Me.LabelDriverVersion.Name = "LabelDriverVersion"
        Me.LabelDriverVersion.Size = New System.Drawing.Size(81, 15)
        Me.LabelDriverVersion.TabIndex = 25
        Me.LabelDriverVersion.Text = "Driver version"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Use Choose button to select a focuser"
        '
        'ButtonFocusStop
        '
        Me.ButtonFocusStop.Enabled = False
        Me.ButtonFocusStop.Location = New System.Drawing.Point(262, 67)
        Me.ButtonFocusStop.Name = "ButtonFocusStop"
        Me.ButtonFocusStop.Size = New System.Drawing.Size(84, 23)
        Me.ButtonFocusStop.TabIndex = 28
        Me.ButtonFocusStop.Text = "Focus Stop"
        Me.ButtonFocusStop.UseVisualStyleBackColor = True
        '
        'ButtonFocusOut
        '
        Me.ButtonFocusOut.Enabled = False
        Me.ButtonFocusOut.Location = New System.Drawing.Point(136, 67)
        Me.ButtonFocusOut.Name = "ButtonFocusOut"
        Me.ButtonFocusOut.Size = New System.Drawing.Size(84, 23)
        Me.ButtonFocusOut.TabIndex = 27
        Me.ButtonFocusOut.Text = "Focus Out"
        Me.ButtonFocusOut.UseVisualStyleBackColor = True
        '
        'ButtonFocusIn
        '
        Me.ButtonFocusIn.Enabled = False
        Me.ButtonFocusIn.Location = New System.Drawing.Point(24, 67)
        Me.ButtonFocusIn.Name = "ButtonFocusIn"
        Me.ButtonFocusIn.Size = New System.Drawing.Size(84, 23)
        Me.ButtonFocusIn.TabIndex = 26
        Me.ButtonFocusIn.Text = "Focus In"
        Me.ButtonFocusIn.UseVisualStyleBackColor = True
        '
        'ButtonProp
        '
        Me.ButtonProp.Location = New System.Drawing.Point(369, 65)
        Me.ButtonProp.Name = "ButtonProp"
        Me.ButtonProp.Size = New System.Drawing.Size(84, 23)
        Me.ButtonProp.TabIndex = 32
        Me.ButtonProp.Text = "Properties..."
        Me.ButtonProp.UseVisualStyleBackColor = True
        '
        'ButtonFocusPos
        '
        Me.ButtonFocusPos.Enabled = False
        Me.ButtonFocusPos.Location = New System.Drawing.Point(24, 157)
        Me.ButtonFocusPos.Name = "ButtonFocusPos"
        Me.ButtonFocusPos.Size = New System.Drawing.Size(132, 23)
        Me.ButtonFocusPos.TabIndex = 33
        Me.ButtonFocusPos.Text = "Get Focus Position"
        Me.ButtonFocusPos.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(181, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 26)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Absolute" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Position"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelMoving
        '
        Me.LabelMoving.AutoSize = True
        Me.LabelMoving.BackColor = System.Drawing.Color.Blue
        Me.LabelMoving.ForeColor = System.Drawing.Color.Yellow
        Me.LabelMoving.Location = New System.Drawing.Point(339, 159)
        Me.LabelMoving.Name = "LabelMoving"
        Me.LabelMoving.Padding = New System.Windows.Forms.Padding(3)
        Me.LabelMoving.Size = New System.Drawing.Size(53, 19)
        Me.LabelMoving.TabIndex = 36
        Me.LabelMoving.Text = "Moving"
        Me.LabelMoving.Visible = False
        '
        'ButtonFocusSet
        '
        Me.ButtonFocusSet.Enabled = False
        Me.ButtonFocusSet.Location = New System.Drawing.Point(24, 186)
        Me.ButtonFocusSet.Name = "ButtonFocusSet"
        Me.ButtonFocusSet.Size = New System.Drawing.Size(132, 23)
        Me.ButtonFocusSet.TabIndex = 37
        Me.ButtonFocusSet.Text = "Set Focus Position"
        Me.ButtonFocusSet.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 26)
        Me.Label4.TabIndex = 39
        Me.Label4.Text = "Focus In-Out" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Step Size"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NumericUpDownMoveSize
        '
        Me.NumericUpDownMoveSize.Increment = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDownMoveSize.Location = New System.Drawing.Point(107, 105)
        Me.NumericUpDownMoveSize.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDownMoveSize.Name = "NumericUpDownMoveSize"
        Me.NumericUpDownMoveSize.Size = New System.Drawing.Size(73, 21)
        Me.NumericUpDownMoveSize.TabIndex = 38
        Me.NumericUpDownMoveSize.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        '
        'TimerIsMoving
        '
        Me.TimerIsMoving.Interval = 200
        '
        'LabelMaxStep
        '
        Me.LabelMaxStep.AutoSize = True
        Me.LabelMaxStep.Location = New System.Drawing.Point(181, 191)
        Me.LabelMaxStep.Name = "LabelMaxStep"
        Me.LabelMaxStep.Size = New System.Drawing.Size(73, 13)
        Me.LabelMaxStep.TabIndex = 40
        Me.LabelMaxStep.Text = "MaxStep = "
        '
        'LabelVer
        '
        Me.LabelVer.AutoSize = True
        Me.LabelVer.Location = New System.Drawing.Point(416, 199)
        Me.LabelVer.Name = "LabelVer"
        Me.LabelVer.Size = New System.Drawing.Size(36, 13)
        Me.LabelVer.TabIndex = 41
        Me.LabelVer.Text = "v 0.0"
        '
        'NumericUpDownIncDec
        '
        Me.NumericUpDownIncDec.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownIncDec.Location = New System.Drawing.Point(351, 104)
        Me.NumericUpDownIncDec.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDownIncDec.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownIncDec.Name = "NumericUpDownIncDec"
        Me.NumericUpDownIncDec.Size = New System.Drawing.Size(65, 21)
        Me.NumericUpDownIncDec.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.NumericUpDownIncDec, "Inc/Dec button value")
        Me.NumericUpDownIncDec.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'ButtonKeyboardDummy
        '
        Me.ButtonKeyboardDummy.Enabled = False
        Me.ButtonKeyboardDummy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonKeyboardDummy.Location = New System.Drawing.Point(329, 131)
        Me.ButtonKeyboardDummy.Name = "ButtonKeyboardDummy"
        Me.ButtonKeyboardDummy.Size = New System.Drawing.Size(107, 21)
        Me.ButtonKeyboardDummy.TabIndex = 47
        Me.ButtonKeyboardDummy.Text = "Arrow Keys"
        Me.ToolTip1.SetToolTip(Me.ButtonKeyboardDummy, "Click to activate keyboard control" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to focus In-Out and change step")
        Me.ButtonKeyboardDummy.UseVisualStyleBackColor = True
        Me.ButtonKeyboardDummy.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(437, 134)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 15)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "?"
        Me.ToolTip1.SetToolTip(Me.Label3, "Help")
        '
        'labelDriverId
        '
        Me.labelDriverId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelDriverId.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "DriverId", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.labelDriverId.Location = New System.Drawing.Point(14, 37)
        Me.labelDriverId.Name = "labelDriverId"
        Me.labelDriverId.Size = New System.Drawing.Size(339, 21)
        Me.labelDriverId.TabIndex = 5
        Me.labelDriverId.Text = My.MySettings.Default.DriverId
        Me.labelDriverId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonStepInc
        '
        Me.ButtonStepInc.Enabled = False
        Me.ButtonStepInc.Location = New System.Drawing.Point(218, 102)
        Me.ButtonStepInc.Name = "ButtonStepInc"
        Me.ButtonStepInc.Size = New System.Drawing.Size(59, 23)
        Me.ButtonStepInc.TabIndex = 44
        Me.ButtonStepInc.Text = "+ Step"
        Me.ButtonStepInc.UseVisualStyleBackColor = True
        '
        'ButtonStepDec
        '
        Me.ButtonStepDec.Enabled = False
        Me.ButtonStepDec.Location = New System.Drawing.Point(285, 102)
        Me.ButtonStepDec.Name = "ButtonStepDec"
        Me.ButtonStepDec.Size = New System.Drawing.Size(59, 23)
        Me.ButtonStepDec.TabIndex = 45
        Me.ButtonStepDec.Text = "- Step"
        Me.ButtonStepDec.UseVisualStyleBackColor = True
        '
        'CheckBoxRev
        '
        Me.CheckBoxRev.AutoSize = True
        Me.CheckBoxRev.Checked = My.MySettings.Default.RevDir
        Me.CheckBoxRev.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "RevDir", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBoxRev.Location = New System.Drawing.Point(24, 132)
        Me.CheckBoxRev.Name = "CheckBoxRev"
        Me.CheckBoxRev.Size = New System.Drawing.Size(114, 17)
        Me.CheckBoxRev.TabIndex = 46
        Me.CheckBoxRev.Text = "Reverse In-Out"
        Me.CheckBoxRev.UseVisualStyleBackColor = True
        '
        'LabelKey
        '
        Me.LabelKey.AutoSize = True
        Me.LabelKey.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelKey.ForeColor = System.Drawing.Color.LimeGreen
        Me.LabelKey.Location = New System.Drawing.Point(314, 133)
        Me.LabelKey.Name = "LabelKey"
        Me.LabelKey.Size = New System.Drawing.Size(19, 18)
        Me.LabelKey.TabIndex = 49
        Me.LabelKey.Text = "•"
        Me.LabelKey.Visible = False
        '
        'TextBoxPos
        '
        Me.TextBoxPos.Location = New System.Drawing.Point(243, 157)
        Me.TextBoxPos.Name = "TextBoxPos"
        Me.TextBoxPos.Size = New System.Drawing.Size(60, 21)
        Me.TextBoxPos.TabIndex = 51
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 216)
        Me.Controls.Add(Me.TextBoxPos)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonKeyboardDummy)
        Me.Controls.Add(Me.CheckBoxRev)
        Me.Controls.Add(Me.ButtonStepDec)
        Me.Controls.Add(Me.ButtonStepInc)
        Me.Controls.Add(Me.NumericUpDownIncDec)
        Me.Controls.Add(Me.LabelVer)
        Me.Controls.Add(Me.LabelMaxStep)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NumericUpDownMoveSize)
        Me.Controls.Add(Me.ButtonFocusSet)
        Me.Controls.Add(Me.LabelMoving)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonFocusPos)
        Me.Controls.Add(Me.ButtonProp)
        Me.Controls.Add(Me.ButtonFocusStop)
        Me.Controls.Add(Me.ButtonFocusOut)
        Me.Controls.Add(Me.ButtonFocusIn)
        Me.Controls.Add(Me.LabelDriverVersion)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.labelDriverId)
        Me.Controls.Add(Me.buttonConnect)
        Me.Controls.Add(Me.buttonChoose)
        Me.Controls.Add(Me.LabelKey)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "FormPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.FormPos
        Me.Name = "Form1"
        Me.Text = "AFC - Ascom Focuser Control"
        CType(Me.NumericUpDownMoveSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownIncDec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents labelDriverId As System.Windows.Forms.Label
    Private WithEvents buttonConnect As System.Windows.Forms.Button
    Private WithEvents buttonChoose As System.Windows.Forms.Button
    Friend WithEvents LabelDriverVersion As Label
    Friend WithEvents Label1 As Label
    Private WithEvents ButtonFocusStop As Button
    Private WithEvents ButtonFocusOut As Button
    Private WithEvents ButtonFocusIn As Button
    Private WithEvents ButtonProp As Button
    Private WithEvents ButtonFocusPos As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelMoving As Label
    Private WithEvents ButtonFocusSet As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents NumericUpDownMoveSize As NumericUpDown
    Friend WithEvents TimerIsMoving As Timer
    Friend WithEvents LabelMaxStep As Label
    Friend WithEvents LabelVer As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents NumericUpDownIncDec As NumericUpDown
    Private WithEvents ButtonStepInc As Button
    Private WithEvents ButtonStepDec As Button
    Friend WithEvents CheckBoxRev As CheckBox
    Friend WithEvents ButtonKeyboardDummy As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents LabelKey As Label
    Friend WithEvents TextBoxPos As MaskedTextBox
End Class
