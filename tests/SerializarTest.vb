Imports samm_web
Imports Xunit

Public Class SerializarTest
    Public Class Nodo
        Public Nombre As String
        Public Yo As Nodo
        Public Fecha As Date
    End Class

    <Fact>
    Public Sub Objeto()
        Dim n As New Nodo With {.Fecha = New Date(2026, 1, 2, 3, 4, 5, DateTimeKind.Utc)}
        ' The self-reference creates a cycle; the expected output omits Yo, and omits Nombre,
        ' which is Nothing.
        n.Yo = n
        ' The expected date is rendered in local time with its offset, so the assertion holds in
        ' any time zone.
        Dim fecha = n.Fecha.ToLocalTime().ToString("yyyy-MM-ddTHH:mm:ssK")
        Assert.Equal("{""Fecha"":""" & fecha & """}", New Serializar().Serialize(n))
    End Sub

    <Fact>
    Public Sub Tabla()
        Dim t As New DataTable()
        t.Columns.Add("a")
        t.Columns.Add("b")
        t.Rows.Add("x", "y")
        t.Rows.Add("z", DBNull.Value)
        ' The DBNull cell is expected to be dropped, leaving the second object with only its "a"
        ' key.
        Assert.Equal("[{""a"":""x"",""b"":""y""},{""a"":""z""}]", New Serializar().Serialize(t))
    End Sub
End Class
