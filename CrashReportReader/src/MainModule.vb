''' <summary>
''' The scheduled run: one pass of ImportBO over the agencies' crash data files.
''' </summary>
Module MainModule

    Sub Main()
        Using objImportBO As New ImportBO
            objImportBO.ProcessCrashDataFiles()
        End Using
    End Sub

End Module
