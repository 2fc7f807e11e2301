Public Class InstallHelperTests
  Inherits ProgramTests

  <Fact>
  Public Sub RunShowsTheProgramsExitCode()
    Using Form As New InstallHelper.MainForm()
      Form.Show()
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
    RegisterInstance(Nothing)
    Assert.Equal(0, RunProgram("InstallHelper.exe"))
    Assert.Equal("MSSQL16.SQLEXPRESS", RegisteredInstance())
  End Sub

  <Fact>
  Public Sub WithoutArgumentsLeavesAnInstanceAlone()
    RegisterInstance("MSSQL15.SQLEXPRESS")
    Assert.Equal(0, RunProgram("InstallHelper.exe"))
    Assert.Equal("MSSQL15.SQLEXPRESS", RegisteredInstance())
  End Sub

End Class
