' Checks the registry for a local SQLEXPRESS instance when the form's timer fires, then deploys a
' dacpac to it on a background worker. DacServices messages and progress go to the form's text box
' as they happen. Environment.ExitCode carries the result between the steps: any failure sets it
' to 1. AllDone then either closes the form on 0 or offers Continue and Cancel.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.SqlServer.Dac
Imports Microsoft.Win32

Public Class MainForm
  Public Delegate Sub DelegateLog(s As String)

  Private WithEvents DacSvcs As DacServices

  Private Sub DeployDatabase()
    Dim DacPakFile As String = "db.dacpac"

    ' A command-line argument replaces the default package name. A relative name is resolved
    ' against the executable's folder, not the current directory.
    If Environment.GetCommandLineArgs.Count > 1 Then
      DacPakFile = Environment.GetCommandLineArgs()(1)
    End If

    Log("Connect" & vbCrLf)
    DacSvcs = New DacServices("Data Source=.\SQLEXPRESS;Integrated Security=True;TrustServerCertificate=True")
    Log("Open" & vbCrLf)
    Dim Folder As String = Path.GetDirectoryName(Application.ExecutablePath)
    Dim FN As String = Path.Combine(Folder, DacPakFile)
    Using DacPack As DacPackage = DacPackage.Load(FN)

      Dim DacOptions As DacDeployOptions = New DacDeployOptions()

      DacOptions.CreateNewDatabase = False
      Log("Deploy" & vbCrLf)

      ' The True flag upgrades an existing CATOrganizer database in place. Exceptions reach
      ' RunWorkerCompleted through e.Error.
      DacSvcs.Deploy(DacPack, "CATOrganizer", True, DacOptions, Nothing)
    End Using
  End Sub

  Public Sub DacServiceMessage(sender As Object, e As DacMessageEventArgs) Handles DacSvcs.Message
    Log("Message: " & e.Message.Message & vbCrLf)
  End Sub

  Public Sub DacServiceProgress(sender As Object, e As DacProgressEventArgs) Handles DacSvcs.ProgressChanged
    Log("Progress: " & e.Message & vbCrLf)
  End Sub

  ''' <summary>
  ''' StrComp here uses binary comparison, so the instance name must match case exactly. A missing
  ''' registry key means no instances and returns False.
  ''' </summary>
  Private Function InstanceExists(ByVal InstanceName As String) As Boolean

    Using RegKey As Microsoft.Win32.RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
      If RegKey Is Nothing Then
        Return False
      End If

      For Each ValueName As String In RegKey.GetValueNames
        If StrComp(InstanceName, ValueName) = 0 Then
          Return True
        End If
      Next
    End Using

    Return False
  End Function

  ''' <summary>
  ''' Runs the setup program found beside the executable in quiet mode with the quoted configuration
  ''' file. It blocks until setup exits and returns setup's exit code.
  ''' </summary>
  Public Function InstallSQLExpress() As Integer
    Dim SqlSetup As New Process

    SqlSetup.StartInfo.FileName = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "SQL2022-SSEI-Expr.exe")
    SqlSetup.StartInfo.Arguments = "/QUIET /IACCEPTSQLSERVERLICENSETERMS /CONFIGURATIONFILE="
    SqlSetup.StartInfo.Arguments &= """" & Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "SQLConfig.ini") & """"
    Log("Installing SQLExpress...")
    SqlSetup.Start()
    SqlSetup.WaitForExit()
    Dim Result As Integer = SqlSetup.ExitCode
    Log("Done" & vbCrLf)

    Return Result
  End Function

  Private Sub RunTimer_Tick(sender As Object, e As EventArgs) Handles RunTimer.Tick
    ' Disabling the timer first makes the check run only once.
    RunTimer.Enabled = False

    Try
      If InstanceExists("SQLEXPRESS") Then
        Log("SQLEXPRESS Instance found." & vbCrLf)
      Else
        Log("SQLEXPRESS Instance not found." & vbCrLf)
        Environment.ExitCode = 1
      End If

      If Environment.ExitCode = 0 Then
        Log("Deploying Database...")
        DacBackgroundWorker.RunWorkerAsync()
      Else
        AllDone()
        Log("SQLExpress Install Failed" & vbCrLf)
      End If
    Catch ex As Exception
      Log("Error: " & ex.Message & vbCrLf)
      Environment.ExitCode = 1
      AllDone()
    End Try
  End Sub

  Private Sub AllDone()
    If Environment.ExitCode = 0 Then
      Me.Close()
    Else
      Log("Failed" & vbCrLf)
      ContinueBtn.Enabled = True
      CancelBtn.Enabled = True
    End If
  End Sub


  Private Sub Log(s As String)
    ' The DacServices events arrive on the worker thread, so Invoke hands the text to the UI
    ' thread and waits until it is appended.
    If Me.InvokeRequired Then
      Me.Invoke(New DelegateLog(AddressOf Log), s)
    Else
      LogTextBox.AppendText(s)
    End If
  End Sub

  Private Sub DacBackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles DacBackgroundWorker.DoWork
    DeployDatabase()
  End Sub

  Private Sub DacBackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles DacBackgroundWorker.RunWorkerCompleted
    If e.Error IsNot Nothing Then
      Log("Error: " & e.Error.Message & vbCrLf)
      Environment.ExitCode = 1
    End If
    AllDone()
  End Sub

  Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click
    Me.Close()
  End Sub

  Private Sub ContinueBtn_Click(sender As Object, e As EventArgs) Handles ContinueBtn.Click
    ' Clearing the code lets the process exit with 0 after a failure, while Cancel keeps the
    ' failure code.
    Environment.ExitCode = 0
    Me.Close()
  End Sub
End Class
