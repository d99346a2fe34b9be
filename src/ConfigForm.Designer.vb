<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigForm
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
        Me.components = New System.ComponentModel.Container
        Me.CancelButt = New System.Windows.Forms.Button
        Me.SaveButton = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBoxStartWindows = New System.Windows.Forms.CheckBox
        Me.AutoLoad = New System.Windows.Forms.CheckBox
        Me.TextBoxKey = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TextBox_Loadfilename = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.CheckBox_AutoArm = New System.Windows.Forms.CheckBox
        Me.panEyedropper = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.EyeDropper1 = New Color_Clicker.ConfigForm.EyeDropper
        Me.Label4 = New System.Windows.Forms.Label
        Me.DetectDelay_textbox = New System.Windows.Forms.TextBox
        Me.CheckDelay_textbox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CancelButt
        '
        Me.CancelButt.Location = New System.Drawing.Point(133, 290)
        Me.CancelButt.Name = "CancelButt"
        Me.CancelButt.Size = New System.Drawing.Size(70, 26)
        Me.CancelButt.TabIndex = 2
        Me.CancelButt.Text = "Cancel"
        Me.CancelButt.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(42, 290)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(70, 26)
        Me.SaveButton.TabIndex = 3
        Me.SaveButton.Text = "Save"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CheckBoxStartWindows
        '
        Me.CheckBoxStartWindows.AutoSize = True
        Me.CheckBoxStartWindows.Location = New System.Drawing.Point(14, 228)
        Me.CheckBoxStartWindows.Name = "CheckBoxStartWindows"
        Me.CheckBoxStartWindows.Size = New System.Drawing.Size(154, 17)
        Me.CheckBoxStartWindows.TabIndex = 5
        Me.CheckBoxStartWindows.Text = "Start when Windows Starts"
        Me.ToolTip1.SetToolTip(Me.CheckBoxStartWindows, "Enable MouseClicker to automatically start")
        Me.CheckBoxStartWindows.UseVisualStyleBackColor = True
        '
        'AutoLoad
        '
        Me.AutoLoad.AutoSize = True
        Me.AutoLoad.Location = New System.Drawing.Point(14, 163)
        Me.AutoLoad.Name = "AutoLoad"
        Me.AutoLoad.Size = New System.Drawing.Size(115, 17)
        Me.AutoLoad.TabIndex = 6
        Me.AutoLoad.Text = "Auto load script file"
        Me.AutoLoad.UseVisualStyleBackColor = True
        '
        'TextBoxKey
        '
        Me.TextBoxKey.Location = New System.Drawing.Point(14, 264)
        Me.TextBoxKey.Name = "TextBoxKey"
        Me.TextBoxKey.Size = New System.Drawing.Size(228, 20)
        Me.TextBoxKey.TabIndex = 12
        Me.TextBoxKey.UseSystemPasswordChar = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 248)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Registration Key:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 17)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(237, 13)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.caldelor.com/Color-Clicker.html"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Please visit link below for usage instructions "
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TextBox_Loadfilename
        '
        Me.TextBox_Loadfilename.Location = New System.Drawing.Point(14, 182)
        Me.TextBox_Loadfilename.Name = "TextBox_Loadfilename"
        Me.TextBox_Loadfilename.Size = New System.Drawing.Size(195, 20)
        Me.TextBox_Loadfilename.TabIndex = 17
        Me.TextBox_Loadfilename.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(225, 182)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 19)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckBox_AutoArm
        '
        Me.CheckBox_AutoArm.AutoSize = True
        Me.CheckBox_AutoArm.Location = New System.Drawing.Point(14, 206)
        Me.CheckBox_AutoArm.Name = "CheckBox_AutoArm"
        Me.CheckBox_AutoArm.Size = New System.Drawing.Size(149, 17)
        Me.CheckBox_AutoArm.TabIndex = 19
        Me.CheckBox_AutoArm.Text = "Automaticaly Arm on Load"
        Me.CheckBox_AutoArm.UseVisualStyleBackColor = True
        '
        'panEyedropper
        '
        Me.panEyedropper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panEyedropper.Location = New System.Drawing.Point(181, 65)
        Me.panEyedropper.Name = "panEyedropper"
        Me.panEyedropper.Size = New System.Drawing.Size(48, 28)
        Me.panEyedropper.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Location = New System.Drawing.Point(16, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(5, 15, 5, 5)
        Me.Label5.Size = New System.Drawing.Size(147, 61)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "Click and Hold the EyeDropper button to get Pixel Color from the screen"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'EyeDropper1
        '
        Me.EyeDropper1.BorderColor = System.Drawing.Color.Blue
        Me.EyeDropper1.ButtonColor = System.Drawing.SystemColors.Control
        Me.EyeDropper1.Location = New System.Drawing.Point(20, 45)
        Me.EyeDropper1.Name = "EyeDropper1"
        Me.EyeDropper1.SelectedColor = System.Drawing.Color.Empty
        Me.EyeDropper1.Size = New System.Drawing.Size(26, 26)
        Me.EyeDropper1.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(172, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Trigger Color:"
        '
        'DetectDelay_textbox
        '
        Me.DetectDelay_textbox.Location = New System.Drawing.Point(145, 134)
        Me.DetectDelay_textbox.Name = "DetectDelay_textbox"
        Me.DetectDelay_textbox.Size = New System.Drawing.Size(66, 20)
        Me.DetectDelay_textbox.TabIndex = 36
        '
        'CheckDelay_textbox
        '
        Me.CheckDelay_textbox.Location = New System.Drawing.Point(145, 110)
        Me.CheckDelay_textbox.Name = "CheckDelay_textbox"
        Me.CheckDelay_textbox.Size = New System.Drawing.Size(66, 20)
        Me.CheckDelay_textbox.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Delay between checks:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Delay after detection:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "ms"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(214, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "ms"
        '
        'ConfigForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(259, 321)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CheckDelay_textbox)
        Me.Controls.Add(Me.DetectDelay_textbox)
        Me.Controls.Add(Me.EyeDropper1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.panEyedropper)
        Me.Controls.Add(Me.CheckBox_AutoArm)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox_Loadfilename)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxKey)
        Me.Controls.Add(Me.AutoLoad)
        Me.Controls.Add(Me.CheckBoxStartWindows)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CancelButt)
        Me.Name = "ConfigForm"
        Me.Text = "ColorClicker Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CancelButt As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CheckBoxStartWindows As System.Windows.Forms.CheckBox
    Friend WithEvents AutoLoad As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxKey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TextBox_Loadfilename As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox_AutoArm As System.Windows.Forms.CheckBox
    Friend WithEvents panEyedropper As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents EyeDropper1 As Color_Clicker.ConfigForm.EyeDropper
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DetectDelay_textbox As System.Windows.Forms.TextBox
    Friend WithEvents CheckDelay_textbox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
