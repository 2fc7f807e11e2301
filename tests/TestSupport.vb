' The programs' forms share Environment.ExitCode and the registry, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test class puts the process exit code that the forms set back to 0 after every test.
Public MustInherit Class ProgramTests
  Implements IDisposable

  Public Sub Dispose() Implements IDisposable.Dispose
    Environment.ExitCode = 0
  End Sub

End Class

Module TestSupport

  Const InstanceNamesKey As String = "SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL"

  Sub New()
    ' Mono's registry lives in this temporary folder for the test process and the programs it starts.
    Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
  End Sub

  Function RegisteredInstance() As String
    Using Key As RegistryKey = Registry.LocalMachine.OpenSubKey(InstanceNamesKey)
      Return If(Key Is Nothing, Nothing, CStr(Key.GetValue("SQLEXPRESS")))
    End Using
  End Function

  ' Nothing removes the SQLEXPRESS instance.
  Sub RegisterInstance(Value As String)
    Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey(InstanceNamesKey)
      If Value Is Nothing Then
        Key.DeleteValue("SQLEXPRESS", False)
      Else
        Key.SetValue("SQLEXPRESS", Value)
      End If
    End Using
  End Sub

  ' Starts a built program, by its name beside the tests or by a full path, as a user does, and
  ' returns its exit code.
  Function RunProgram(Exe As String, Optional Argument As String = "") As Integer
    Dim StartInfo As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Exe) & """ " & Argument) With {.UseShellExecute = False}
    Using Program As Process = Process.Start(StartInfo)
      Assert.True(Program.WaitForExit(60000), Exe & " did not end by itself")
      Return Program.ExitCode
    End Using
  End Function

  Sub WaitFor(Condition As Func(Of Boolean))
    Dim Watch As Stopwatch = Stopwatch.StartNew()
    While Not Condition() AndAlso Watch.ElapsedMilliseconds < 30000
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    End While
    Assert.True(Condition())
  End Sub

End Module
