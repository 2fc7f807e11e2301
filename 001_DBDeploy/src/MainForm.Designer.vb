<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
    Me.RunTimer = New System.Windows.Forms.Timer(Me.components)
    Me.LogTextBox = New System.Windows.Forms.TextBox()
    Me.DacBackgroundWorker = New System.ComponentModel.BackgroundWorker()
    Me.CancelBtn = New System.Windows.Forms.Button()
    Me.ContinueBtn = New System.Windows.Forms.Button()
    Me.SuspendLayout()
    '
    'RunTimer
    '
    Me.RunTimer.Enabled = True
    '
    'LogTextBox
    '
    Me.LogTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.LogTextBox.Location = New System.Drawing.Point(12, 12)
    Me.LogTextBox.Multiline = True
    Me.LogTextBox.Name = "LogTextBox"
    Me.LogTextBox.ReadOnly = True
    Me.LogTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.LogTextBox.Size = New System.Drawing.Size(462, 119)
    Me.LogTextBox.TabIndex = 0
    '
    'CancelBtn
    '
    Me.CancelBtn.Enabled = False
    Me.CancelBtn.Location = New System.Drawing.Point(380, 137)
    Me.CancelBtn.Name = "CancelBtn"
    Me.CancelBtn.Size = New System.Drawing.Size(94, 36)
    Me.CancelBtn.TabIndex = 1
    Me.CancelBtn.Text = "Cancel"
    Me.CancelBtn.UseVisualStyleBackColor = True
    '
    'ContinueBtn
    '
    Me.ContinueBtn.Enabled = False
    Me.ContinueBtn.Location = New System.Drawing.Point(280, 137)
    Me.ContinueBtn.Name = "ContinueBtn"
    Me.ContinueBtn.Size = New System.Drawing.Size(94, 36)
    Me.ContinueBtn.TabIndex = 2
    Me.ContinueBtn.Text = "Continue"
    Me.ContinueBtn.UseVisualStyleBackColor = True
    '
    'MainForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(492, 208)
    Me.ControlBox = False
    Me.Controls.Add(Me.ContinueBtn)
    Me.Controls.Add(Me.CancelBtn)
    Me.Controls.Add(Me.LogTextBox)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
    Me.Name = "MainForm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "DBDeploy"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents RunTimer As Timer
  Friend WithEvents LogTextBox As TextBox
  Friend WithEvents DacBackgroundWorker As System.ComponentModel.BackgroundWorker
  Friend WithEvents CancelBtn As Button
  Friend WithEvents ContinueBtn As Button

End Class
