Public Class InstallHelperTests
  Inherits ProgramTests

  <Fact>
  Public Sub RunShowsTheProgramsExitCode()
    Using Form As New InstallHelper.MainForm()
      Form.Show()
      ' The form is expected to open with the test host's first command-line argument in its Run
      ' box.
      Assert.Equal(Environment.GetCommandLineArgs()(1), Form.RunTextBox.Text)
      Form.RunTextBox.Text = "/bin/sh"
      Form.RunParametersTextBox.Text = "-c ""exit 3"""
      Form.RunBtn.PerformClick()
      Assert.Equal(3D, Form.ExitCodeEdit.Value)
    End Using
  End Sub

  <Fact>
  Public Sub CloseEndsWithTheExitCode()
    Using Form As New InstallHelper.MainForm()
      Form.Show()
      Form.ExitCodeEdit.Value = 5
      Form.CloseBtn.PerformClick()
      Assert.Equal(5, Environment.ExitCode)
    End Using
  End Sub

  <Fact>
  Public Sub WithoutArgumentsInstallsAMissingInstance()
    ' From a folder whose path holds a space, as the usual program files folder does.
    Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName(), "Program Files")
    Directory.CreateDirectory(Folder)
    For Each Name As String In {"InstallHelper.exe", "SQL2022-SSEI-Expr.exe", "SQLConfig.ini"}
      File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Name), Path.Combine(Folder, Name))
    Next
    RegisterInstance(Nothing)
    Assert.Equal(0, RunProgram(Path.Combine(Folder, "InstallHelper.exe")))
    Assert.Equal("MSSQL16.SQLEXPRESS", RegisteredInstance())
  End Sub

  <Fact>
  Public Sub WithoutArgumentsLeavesAnInstanceAlone()
    RegisterInstance("MSSQL15.SQLEXPRESS")
    Assert.Equal(0, RunProgram("InstallHelper.exe"))
    Assert.Equal("MSSQL15.SQLEXPRESS", RegisteredInstance())
  End Sub

End Class
