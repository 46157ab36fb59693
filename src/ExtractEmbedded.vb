Module ExtractEmbedded
    ''' <summary>
    ''' Writes the program's own embedded resource resourceName to fileName, replacing a file that
    ''' is there.
    ''' </summary>
    Public Sub SaveToDisk(resourceName As String, fileName As String)
        Using source As IO.Stream = Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
            Using target As IO.FileStream = IO.File.Create(fileName)
                source.CopyTo(target)
            End Using
        End Using
    End Sub
End Module
