<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()>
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
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.CommandLineTextBox = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.ExitCodeEdit = New System.Windows.Forms.NumericUpDown()
    Me.CloseBtn = New System.Windows.Forms.Button()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.RunTextBox = New System.Windows.Forms.TextBox()
    Me.RunBtn = New System.Windows.Forms.Button()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.RunParametersTextBox = New System.Windows.Forms.TextBox()
    Me.RunTimer = New System.Windows.Forms.Timer(Me.components)
    CType(Me.ExitCodeEdit, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'CommandLineTextBox
    '
    Me.CommandLineTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CommandLineTextBox.Location = New System.Drawing.Point(11, 24)
    Me.CommandLineTextBox.Margin = New System.Windows.Forms.Padding(2)
    Me.CommandLineTextBox.Name = "CommandLineTextBox"
    Me.CommandLineTextBox.Size = New System.Drawing.Size(504, 20)
    Me.CommandLineTextBox.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(11, 9)
    Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "Command Line"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(11, 147)
    Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(49, 13)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "ExitCode"
    '
    'ExitCodeEdit
    '
    Me.ExitCodeEdit.Location = New System.Drawing.Point(11, 162)
    Me.ExitCodeEdit.Margin = New System.Windows.Forms.Padding(2)
    Me.ExitCodeEdit.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
    Me.ExitCodeEdit.Minimum = New Decimal(New Integer() {2147483647, 0, 0, -2147483648})
    Me.ExitCodeEdit.Name = "ExitCodeEdit"
    Me.ExitCodeEdit.Size = New System.Drawing.Size(80, 20)
    Me.ExitCodeEdit.TabIndex = 4
    '
    'CloseBtn
    '
    Me.CloseBtn.Location = New System.Drawing.Point(11, 186)
    Me.CloseBtn.Margin = New System.Windows.Forms.Padding(2)
    Me.CloseBtn.Name = "CloseBtn"
    Me.CloseBtn.Size = New System.Drawing.Size(50, 23)
    Me.CloseBtn.TabIndex = 5
    Me.CloseBtn.Text = "Close"
    Me.CloseBtn.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(11, 46)
    Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(27, 13)
    Me.Label3.TabIndex = 7
    Me.Label3.Text = "Run"
    '
    'RunTextBox
    '
    Me.RunTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RunTextBox.Location = New System.Drawing.Point(11, 61)
    Me.RunTextBox.Margin = New System.Windows.Forms.Padding(2)
    Me.RunTextBox.Name = "RunTextBox"
    Me.RunTextBox.Size = New System.Drawing.Size(504, 20)
    Me.RunTextBox.TabIndex = 6
    '
    'RunBtn
    '
    Me.RunBtn.Location = New System.Drawing.Point(11, 122)
    Me.RunBtn.Margin = New System.Windows.Forms.Padding(2)
    Me.RunBtn.Name = "RunBtn"
    Me.RunBtn.Size = New System.Drawing.Size(50, 23)
    Me.RunBtn.TabIndex = 8
    Me.RunBtn.Text = "Run"
    Me.RunBtn.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(11, 83)
    Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(83, 13)
    Me.Label4.TabIndex = 10
    Me.Label4.Text = "Run Parameters"
    '
    'RunParametersTextBox
    '
    Me.RunParametersTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RunParametersTextBox.Location = New System.Drawing.Point(11, 98)
    Me.RunParametersTextBox.Margin = New System.Windows.Forms.Padding(2)
    Me.RunParametersTextBox.Name = "RunParametersTextBox"
    Me.RunParametersTextBox.Size = New System.Drawing.Size(504, 20)
    Me.RunParametersTextBox.TabIndex = 9
    '
    'RunTimer
    '
    '
    'MainForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(526, 221)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.RunParametersTextBox)
    Me.Controls.Add(Me.RunBtn)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.RunTextBox)
    Me.Controls.Add(Me.CloseBtn)
    Me.Controls.Add(Me.ExitCodeEdit)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.CommandLineTextBox)
    Me.Margin = New System.Windows.Forms.Padding(2)
    Me.Name = "MainForm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "InstallHelper"
    CType(Me.ExitCodeEdit, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents CommandLineTextBox As TextBox
  Friend WithEvents Label1 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents ExitCodeEdit As NumericUpDown
  Friend WithEvents CloseBtn As Button
  Friend WithEvents Label3 As Label
  Friend WithEvents RunTextBox As TextBox
  Friend WithEvents RunBtn As Button
  Friend WithEvents Label4 As Label
  Friend WithEvents RunParametersTextBox As TextBox
  Friend WithEvents RunTimer As Timer
End Class
