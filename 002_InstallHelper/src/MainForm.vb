' Runs a command given on the command line, waits for it to finish and hands its exit code back as
' this program's exit code. On load, the first argument fills RunTextBox and the rest fill
' RunParametersTextBox. With no arguments, the form hides and a timer tick later runs the bundled
' SQL Server Express setup silently, skipping it if a SQLEXPRESS instance is already registered.
' The exit code passes from Run into ExitCodeEdit, then into Environment.ExitCode when CloseBtn
' closes the form.
Imports Microsoft.Win32
Imports System.IO

Public Class MainForm

  Private Function Unquote(ByVal s As String) As String

    Unquote = s
    ' Requires more than two characters, so a bare pair of quotes is returned unchanged.
    If s.Length > 2 AndAlso s(0) = """" AndAlso s(s.Length - 1) = """" Then

      Unquote = Strings.Mid(s, 2, s.Length - 2)

    End If

  End Function


  Private Function GetRun() As String

    GetRun = ""
    Dim ARGS = Environment.GetCommandLineArgs()
    If ARGS.Length > 1 Then
      GetRun = ARGS(1)
    End If

  End Function

  Private Function GetRunParameters() As String

    GetRunParameters = ""
    Dim ARGS = Environment.GetCommandLineArgs()
    ' Index 0 is this executable and index 1 the run command, so parameters start at 2; arguments
    ' containing spaces are re-quoted, e.g. a and b c become a "b c".
    For I As Integer = 2 To ARGS.Length - 1

      If ARGS(I).Contains(" ") Then
        GetRunParameters += """" + ARGS(I) + """"
      Else
        GetRunParameters += ARGS(I)
      End If

      ' Adds a space only between arguments, leaving no trailing space.
      If I < ARGS.Length - 1 Then GetRunParameters += " "

    Next

  End Function

  Private Function Run() As Integer

    Try

      Using RunProcess As New Process()
        RunProcess.StartInfo.FileName = RunTextBox.Text
        RunProcess.StartInfo.Arguments = RunParametersTextBox.Text
        RunProcess.Start()
        RunProcess.WaitForExit()
        Return RunProcess.ExitCode
      End Using

    Catch ex As Exception

      MsgBox("Error launching run command: " + ex.Message)

      ' Reports 1 as the exit code when the process cannot be started.
      Return 1

    End Try

  End Function

  Private Function InstanceExists(InstanceName As String) As Boolean
    Using key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
      If key Is Nothing Then Return False
      ' Each installed instance name is a value name under this key.
      For Each ValueName As String In key.GetValueNames()
        If StrComp(InstanceName, ValueName) = 0 Then Return True
      Next
    End Using
    Return False
  End Function

  Public Function InstallSQLExpress() As Integer

    Dim proc As New System.Diagnostics.Process()
    proc.StartInfo.FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "SQL2022-SSEI-Expr.exe")
    proc.StartInfo.Arguments = "/QUIET /IACCEPTSQLSERVERLICENSETERMS /CONFIGURATIONFILE="
    proc.StartInfo.Arguments += """" + Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "SQLConfig.ini") + """"
    proc.Start()
    proc.WaitForExit()
    Return proc.ExitCode

  End Function

  Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    CommandLineTextBox.Text = Application.ExecutablePath

    RunTextBox.Text = GetRun()
    RunParametersTextBox.Text = GetRunParameters()

    'If they call like this, we will simulate a "run" for SQL express
    If RunTextBox.Text = "" Then
      Me.Visible = False
      ' Builds the same command line as InstallSQLExpress, pointing at files beside this
      ' executable.
      RunTextBox.Text = Path.Combine(Path.GetDirectoryName(CommandLineTextBox.Text), "SQL2022-SSEI-Expr.exe")
      RunParametersTextBox.Text = "/QUIET /IACCEPTSQLSERVERLICENSETERMS /CONFIGURATIONFILE="
      RunParametersTextBox.Text += """" + Path.Combine(Path.GetDirectoryName(CommandLineTextBox.Text), "SQLConfig.ini") + """"

      'Delay before running.
      RunTimer.Enabled = True
    End If

  End Sub

  Private Sub RunButton_Click(sender As Object, e As EventArgs) Handles RunBtn.Click
    ExitCodeEdit.Value = Run()
  End Sub

  Private Sub CloseBtn_Click(sender As Object, e As EventArgs) Handles CloseBtn.Click
    ' Whatever ExitCodeEdit holds becomes the process exit code.
    Environment.ExitCode = Convert.ToInt32(ExitCodeEdit.Value)
    Me.Close()
  End Sub

  'Special case
  Private Sub RunTimer_Tick(sender As Object, e As EventArgs) Handles RunTimer.Tick
    ' Disabled first so the setup runs only once.
    RunTimer.Enabled = False
    If Not InstanceExists("SQLEXPRESS") Then
      RunBtn.PerformClick()
    End If
    ' Closes even when the instance already exists, leaving the exit code at ExitCodeEdit's
    ' current value.
    CloseBtn.PerformClick()
  End Sub
End Class
