Imports samm_web

Module Program
    Sub Main(args As String())
        Dim t As New DataTable()
        t.Columns.Add("nombre")
        ' Each command-line argument becomes one row of the single "nombre" column.
        For Each a In args
            t.Rows.Add(a)
        Next
        Console.WriteLine(New Serializar().Serialize(t))
    End Sub
End Module
