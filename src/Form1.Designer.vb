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
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.preLoadCheckBox = New System.Windows.Forms.CheckBox
        Me.iterationComboBox = New System.Windows.Forms.ComboBox
        Me.fileComboBox = New System.Windows.Forms.ComboBox
        Me.outputTextBox = New System.Windows.Forms.TextBox
        Me.clearButton = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(163, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 42)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(163, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(13, 72)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(163, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(13, 102)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(163, 23)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(12, 131)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(163, 23)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(13, 160)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(163, 23)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(13, 189)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(163, 23)
        Me.Button7.TabIndex = 5
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(12, 218)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(163, 23)
        Me.Button8.TabIndex = 4
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(12, 247)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(163, 23)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(13, 276)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(163, 23)
        Me.Button10.TabIndex = 9
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'preLoadCheckBox
        '
        Me.preLoadCheckBox.AutoSize = True
        Me.preLoadCheckBox.Location = New System.Drawing.Point(346, 11)
        Me.preLoadCheckBox.Name = "preLoadCheckBox"
        Me.preLoadCheckBox.Size = New System.Drawing.Size(68, 17)
        Me.preLoadCheckBox.TabIndex = 19
        Me.preLoadCheckBox.Text = "Preload?"
        Me.preLoadCheckBox.UseVisualStyleBackColor = True
        '
        'iterationComboBox
        '
        Me.iterationComboBox.FormattingEnabled = True
        Me.iterationComboBox.Items.AddRange(New Object() {"10", "50", "100", "500", "1000", "5000"})
        Me.iterationComboBox.Location = New System.Drawing.Point(429, 9)
        Me.iterationComboBox.Name = "iterationComboBox"
        Me.iterationComboBox.Size = New System.Drawing.Size(85, 21)
        Me.iterationComboBox.TabIndex = 18
        '
        'fileComboBox
        '
        Me.fileComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fileComboBox.FormattingEnabled = True
        Me.fileComboBox.Items.AddRange(New Object() {"XmlFile1", "XmlFileBig", "XmlFileBigger"})
        Me.fileComboBox.Location = New System.Drawing.Point(201, 9)
        Me.fileComboBox.Name = "fileComboBox"
        Me.fileComboBox.Size = New System.Drawing.Size(119, 21)
        Me.fileComboBox.TabIndex = 17
        '
        'outputTextBox
        '
        Me.outputTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.outputTextBox.Location = New System.Drawing.Point(201, 40)
        Me.outputTextBox.Multiline = True
        Me.outputTextBox.Name = "outputTextBox"
        Me.outputTextBox.Size = New System.Drawing.Size(414, 297)
        Me.outputTextBox.TabIndex = 16
        '
        'clearButton
        '
        Me.clearButton.Location = New System.Drawing.Point(520, 6)
        Me.clearButton.Name = "clearButton"
        Me.clearButton.Size = New System.Drawing.Size(87, 24)
        Me.clearButton.TabIndex = 15
        Me.clearButton.Text = "Clear TextBox"
        Me.clearButton.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(12, 305)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(163, 23)
        Me.Button11.TabIndex = 20
        Me.Button11.Text = "Test"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(627, 347)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.preLoadCheckBox)
        Me.Controls.Add(Me.iterationComboBox)
        Me.Controls.Add(Me.fileComboBox)
        Me.Controls.Add(Me.outputTextBox)
        Me.Controls.Add(Me.clearButton)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Private WithEvents preLoadCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents iterationComboBox As System.Windows.Forms.ComboBox
    Private WithEvents fileComboBox As System.Windows.Forms.ComboBox
    Private WithEvents outputTextBox As System.Windows.Forms.TextBox
    Private WithEvents clearButton As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button

End Class
