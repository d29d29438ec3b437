' Keeps the shared list of domain sets in step with Sets.dat in the startup folder. ReadSetFile
' fills DomainSets, and WriteSetFile writes them back as one ConvertToString line each. ShowGUI
' runs the editing dialog, then the main form reloads its domain combo.
Namespace Sets
Friend Class SetWorker

    Private Shared FilePath As String = IO.Path.Combine(app.StartupPath, "Sets.dat")

    Friend Shared DomainSets As New List(Of NumberSet)

    Friend Shared Sub ReadSetFile()
        DomainSets.Clear()
        Dim SW As IO.StreamWriter
        ' A missing file is first created from the built-in default sets.
        If Not IO.File.Exists(FilePath) Then
            SW = New IO.StreamWriter(FilePath)
            SW.Write(My.Resources.StdSets)
            SW.Close()
        End If
        Dim SR As IO.StreamReader = New IO.StreamReader(FilePath)
        Dim CL As String
        While Not SR.EndOfStream
            CL = SR.ReadLine
            ' Lines starting with # are comments; lines that fail to parse are skipped.
            If CL.StartsWith("#") Then Continue While
            Try
                DomainSets.Add(New NumberSet(CL))
            Catch ex As Exception

            End Try
        End While
        SR.Close()
    End Sub

    Friend Shared Sub ShowGUI()
        Dim F As frmSets = New frmSets
        F.ShowDialog()
        app.GUI.RefreshDomainCombo()
    End Sub

    Friend Shared Sub WriteSetFile()
        Dim SW As IO.StreamWriter = New IO.StreamWriter(FilePath)
        For Each S As NumberSet In DomainSets
            SW.WriteLine(S.ConvertToString)
        Next
        SW.Close()
    End Sub

End Class
End Namespace
