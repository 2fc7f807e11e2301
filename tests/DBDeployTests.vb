Public Class DBDeployTests
  Inherits ProgramTests

  Const DatabaseKey As String = "SOFTWARE\Microsoft\Microsoft SQL Server\MSSQL16.SQLEXPRESS\Databases\CATOrganizer"

  ' A .dacpac whose model.xml holds one table for each name, with the given column.
  Private Function MakePackage(ParamArray Tables As String()) As String
    Dim FileName As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".dacpac")
    Using Archive As New ZipArchive(File.Create(FileName), ZipArchiveMode.Create)
      Using Writer As New StreamWriter(Archive.CreateEntry("model.xml").Open())
        Writer.Write("<DataSchemaModel xmlns=""http://schemas.microsoft.com/sqlserver/dac/Serialization/2012/02""><Model>")
        For Each Table As String In Tables
          ' "Customer.Id" gives table Customer and column Id; a name without a dot leaves no
          ' Parts(1) and throws.
          Dim Parts As String() = Table.Split("."c)
          ' Only the table element sits directly under Model, so it is the one stored object, and
          ' its column stays inside the stored XML, which is why the tests look for "[Id]" in
          ' Customer's value.
          Writer.Write("<Element Type=""SqlTable"" Name=""[dbo].[" & Parts(0) & "]""><Element Type=""SqlSimpleColumn"" Name=""[" & Parts(1) & "]"" /></Element>")
        Next
        Writer.Write("</Model></DataSchemaModel>")
      End Using
    End Using
    Return FileName
  End Function

  Private Function DatabaseObject(Name As String) As String
    Using Key As RegistryKey = Registry.LocalMachine.OpenSubKey(DatabaseKey)
      ' This gives Nothing when either the database key or the named value is missing, so
      ' Assert.NotNull checks that the object was created.
      Return If(Key Is Nothing, Nothing, CStr(Key.GetValue(Name)))
    End Using
  End Function

  ' Shows the deploy window in this process and waits until it reports a failure.
  Private Function FailedDeploy() As DBDeploy.MainForm
    Dim Form As New DBDeploy.MainForm()
    Form.Show()
    ' A run is taken to have ended once Cancel becomes enabled; if that never happens, WaitFor
    ' fails the test after 30 seconds.
    WaitFor(Function() Form.CancelBtn.Enabled)
    Assert.True(Form.ContinueBtn.Enabled)
    Assert.Contains(vbCrLf & "Failed" & vbCrLf, Form.LogTextBox.Text)
    Return Form
  End Function

  <Fact>
  Public Sub DeploysThePackageAndUpgradesIt()
    RegisterInstance("MSSQL16.SQLEXPRESS")
    Assert.Equal(0, RunProgram("DBDeploy.exe", MakePackage("Customer.Id", "Order.Id")))
    Assert.Contains("[Id]", DatabaseObject("[dbo].[Customer]"))
    Assert.NotNull(DatabaseObject("[dbo].[Order]"))

    ' The second package changes Customer's column, keeps Order and adds Invoice, so this run has
    ' to upgrade the database left by the first.
    Assert.Equal(0, RunProgram("DBDeploy.exe", MakePackage("Customer.Name", "Order.Id", "Invoice.Id")))
    Assert.Contains("[Name]", DatabaseObject("[dbo].[Customer]"))
    Assert.NotNull(DatabaseObject("[dbo].[Invoice]"))
  End Sub

  <Fact>
  Public Sub MissingInstanceFailsAndContinueOrCancelEnds()
    RegisterInstance(Nothing)
    Using Form As DBDeploy.MainForm = FailedDeploy()
      Assert.Contains("SQLEXPRESS Instance not found.", Form.LogTextBox.Text)
      Form.CancelBtn.PerformClick()
      Assert.Equal(1, Environment.ExitCode)
    End Using

    ' Cancel left the exit code at 1, so it is reset here so that the next assertion of 0 can only
    ' come from Continue.
    Environment.ExitCode = 0
    Using Form As DBDeploy.MainForm = FailedDeploy()
      Form.ContinueBtn.PerformClick()
      Assert.Equal(0, Environment.ExitCode)
    End Using
  End Sub

  <Fact>
  Public Sub ErrorInsideTheDeployFails()
    RegisterInstance("MSSQL16.SQLEXPRESS")
    ' In the test host the first argument names no package, so loading it throws on the worker.
    Using Form As DBDeploy.MainForm = FailedDeploy()
      Assert.Contains("Open" & vbCrLf & "Error: ", Form.LogTextBox.Text)
    End Using
  End Sub

End Class
