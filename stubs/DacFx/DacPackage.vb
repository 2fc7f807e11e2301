' Stand-in for DacFx (Microsoft.SqlServer.Dac), whose DacServices can't start under Mono, and for
' the SQL Server instance it deploys to. A package is a .dacpac zip; its objects are the Element
' entries with a Name directly under Model in its model.xml.
Public Class DacPackage
  Implements IDisposable

  Friend ReadOnly Elements As New List(Of XElement)

  Public Shared Function Load(fileName As String) As DacPackage
    Dim Package As New DacPackage()
    Using Archive As New ZipArchive(File.OpenRead(fileName), ZipArchiveMode.Read)
      Dim ModelEntry As ZipArchiveEntry = Archive.GetEntry("model.xml")
      If ModelEntry Is Nothing Then
        Throw New InvalidDataException("The package " & fileName & " holds no model.xml.")
      End If
      Using ModelStream As Stream = ModelEntry.Open()
        Dim Model As XElement = XDocument.Load(ModelStream).Root.Elements().First(Function(E) E.Name.LocalName = "Model")
        Package.Elements.AddRange(Model.Elements().Where(Function(E) E.Name.LocalName = "Element" AndAlso E.Attribute("Name") IsNot Nothing))
      End Using
    End Using
    Return Package
  End Function

  ' Load reads the whole model and closes the file, so there is nothing left to release.
  Public Sub Dispose() Implements IDisposable.Dispose
  End Sub

End Class

Public Class DacDeployOptions
  Public Property CreateNewDatabase As Boolean
End Class

Public Class DacMessage
  Public Property Message As String
End Class

Public Class DacMessageEventArgs
  Inherits EventArgs
  Public Property Message As DacMessage
End Class

Public Class DacProgressEventArgs
  Inherits EventArgs
  Public Property Message As String
End Class
