' Stand-in for the SQL Server Express installer (SQL2022-SSEI-Expr.exe), which can't be had here.
' It reads INSTANCENAME from the file named by /CONFIGURATIONFILE= and registers that instance
' the way an install leaves it, under Instance Names\SQL in the registry.
Module Program

  Function Main(Args As String()) As Integer
    Const ConfigOption As String = "/CONFIGURATIONFILE="
    Dim ConfigFile As String = ""
    For Each Arg As String In Args
      If Arg.StartsWith(ConfigOption, StringComparison.OrdinalIgnoreCase) Then
        ConfigFile = Arg.Substring(ConfigOption.Length).Trim(""""c)
      End If
    Next

    If Not File.Exists(ConfigFile) Then
      Console.Error.WriteLine("Configuration file not found: " & ConfigFile)
      Return 2
    End If

    Dim InstanceName As String = ""
    For Each Line As String In File.ReadAllLines(ConfigFile)
      Dim Parts As String() = Line.Split("="c)
      If Parts.Length = 2 AndAlso String.Equals(Parts(0).Trim(), "INSTANCENAME", StringComparison.OrdinalIgnoreCase) Then
        InstanceName = Parts(1).Trim().Trim(""""c)
      End If
    Next

    If InstanceName = "" Then
      Console.Error.WriteLine("INSTANCENAME is missing in " & ConfigFile)
      Return 3
    End If

    Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL")
      Key.SetValue(InstanceName, "MSSQL16." & InstanceName)
    End Using
    Return 0
  End Function

End Module
