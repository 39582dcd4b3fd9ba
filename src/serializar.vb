' Converts any object to a JSON string with Newtonsoft.Json, omitting null members and skipping
' reference loops, writing dates in local time, and adding a DataTable converter when needed.
Imports Newtonsoft.Json
Imports System.IO

Public Class Serializar

    Public Function Serialize(ByVal value As Object) As String
        ' A Nothing argument throws NullReferenceException here, before any JSON is written.
        Dim datoTipo As Type = value.GetType()
        Dim str As String
        Dim serializer As New JsonSerializer()
        serializer.NullValueHandling = NullValueHandling.Ignore
        serializer.ObjectCreationHandling = ObjectCreationHandling.Replace
        serializer.MissingMemberHandling = MissingMemberHandling.Ignore
        serializer.ReferenceLoopHandling = ReferenceLoopHandling.Ignore

        ' Exact type match, so a class derived from DataTable does not get the converter added
        ' here.
        If (datoTipo Is GetType(DataTable)) Then
            serializer.Converters.Add(New DataTableConverter())
        End If
        Dim sw As New StringWriter()
        Dim writer As JsonTextWriter = New JsonTextWriter(sw)
        writer.DateTimeZoneHandling = DateTimeZoneHandling.Local
        writer.QuoteChar = ControlChars.Quote

        serializer.Serialize(writer, value)
        ' The text is read from the StringWriter before either writer is closed.
        str = sw.ToString()
        writer.Close()

        sw.Close()
        Return str

    End Function
End Class
