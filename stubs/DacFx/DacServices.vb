' Stand-in for DacFx's DacServices and the SQL Server instance it deploys to. The instance is the
' one named in the connection's Data Source (.\NAME) and registered under Instance Names\SQL; it
' keeps each database in the registry under its own key, one value an object: its name, and its
' element's XML.
Public Class DacServices

  Private Const ServerKey As String = "SOFTWARE\Microsoft\Microsoft SQL Server"

  Private ReadOnly DataSource As String

  Public Event Message As EventHandler(Of DacMessageEventArgs)
  Public Event ProgressChanged As EventHandler(Of DacProgressEventArgs)

  Public Sub New(connectionString As String)
    DataSource = New Data.Common.DbConnectionStringBuilder() With {.ConnectionString = connectionString}("Data Source").ToString()
  End Sub

  ''' <summary>
  ''' The cancellation token is ignored in this stub, unlike DacFx, which stops the deployment when
  ''' the token is cancelled.
  ''' </summary>
  Public Sub Deploy(package As DacPackage, targetDatabaseName As String, upgradeExisting As Boolean, options As DacDeployOptions, cancellationToken As Threading.CancellationToken?)
    RaiseEvent ProgressChanged(Me, New DacProgressEventArgs With {.Message = "Deploying " & targetDatabaseName & " to " & DataSource})

    Dim InstanceName As String = DataSource.Substring(DataSource.IndexOf("\"c) + 1)
    Dim InstanceId As String
    Using Instances As RegistryKey = Registry.LocalMachine.OpenSubKey(ServerKey & "\Instance Names\SQL")
      InstanceId = If(Instances Is Nothing, Nothing, CStr(Instances.GetValue(InstanceName)))
    End Using
    If InstanceId Is Nothing Then
      ' DacFx reports a failed deployment as a DacServicesException, while this stub throws
      ' InvalidOperationException.
      Throw New InvalidOperationException("A connection to " & DataSource & " could not be opened: the server was not found.")
    End If

    Dim DatabaseKey As String = ServerKey & "\" & InstanceId & "\Databases\" & targetDatabaseName
    Using Existing As RegistryKey = Registry.LocalMachine.OpenSubKey(DatabaseKey)
      If Existing IsNot Nothing AndAlso Not upgradeExisting Then
        Throw New InvalidOperationException("The database " & targetDatabaseName & " already exists and upgrading it is not allowed.")
      End If
    End Using
    If options IsNot Nothing AndAlso options.CreateNewDatabase Then
      Registry.LocalMachine.DeleteSubKeyTree(DatabaseKey, False)
    End If

    Using Database As RegistryKey = Registry.LocalMachine.CreateSubKey(DatabaseKey)
      For Each Element As XElement In package.Elements
        Dim Name As String = Element.Attribute("Name").Value
        Dim Definition As String = Element.ToString(SaveOptions.DisableFormatting)
        Dim Current As Object = Database.GetValue(Name)
        If Definition.Equals(Current) Then Continue For
        RaiseEvent Message(Me, New DacMessageEventArgs With {.Message = New DacMessage With {.Message = If(Current Is Nothing, "Creating ", "Altering ") & Name}})
        Database.SetValue(Name, Definition)
      Next
    End Using

    RaiseEvent ProgressChanged(Me, New DacProgressEventArgs With {.Message = "Deployed " & targetDatabaseName})
  End Sub

End Class
