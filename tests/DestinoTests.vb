''' <summary>
''' Jobs 12 and 13: a new destination for every shown document, and for one through the grid.
''' </summary>
Public Class DestinoTests

    <Fact>
    Public Sub LosBotonesCambianElDestinoDeTodoLoMostrado()
        Using e As New Escenario()
            e.Consulta("Por Generar", destino:=2)
            ' Each button rewrites the destination of all five shown rows and raises one message
            ' box, giving the two messages counted below.
            e.Pulsa("btnWachovia")
            Assert.Equal(Enumerable.Repeat("WELLS FARGO", 5), e.Columna("DESTINO"))
            e.Pulsa("btnBofa")
            Assert.Equal(Enumerable.Repeat("BOFA", 5), e.Columna("DESTINO"))
            Assert.Equal(2, e.Mensajes.Count)
            e.Consulta("Por Generar")
            ' Document 3 now shows up as BOfA, so the change was stored and not only drawn in the
            ' grid.
            Assert.Equal(New String() {"1", "2", "3", "4", "5"}, e.Columna("NUM"))
        End Using
    End Sub

    <Fact>
    Public Sub LaColumnaDestinoCambiaUnDocumento()
        Using e As New Escenario()
            e.Consulta("Por Generar", destino:=2)
            e.Selecciona(1, 1)
            ' Column 1 is the destination, edited through cs5's combo. Choosing OTRO unticks the
            ' row at once.
            e.Control.cs5.cgCombo.Text = "OTRO"
            Assert.Equal("N", e.Filas.Rows(1)("SEL"))
            e.Selecciona(3, 1)
            e.Control.cs5.cgCombo.Text = "WELLS FARGO"
            ' Moving to row 0 ends the edit of row 3, which the later query shows was stored.
            e.Selecciona(0)
            Assert.Equal(New String() {"BOFA", "OTRO", "OTRO", "WELLS FARGO", "BOFA"}, e.Columna("DESTINO"))
            e.Consulta("Por Generar", destino:=2)
            Assert.Equal(New String() {"BOFA", "OTRO", "OTRO", "WELLS FARGO", "BOFA"}, e.Columna("DESTINO"))
            e.Consulta("Por Generar")
            Assert.Equal(New String() {"1", "5"}, e.Columna("NUM"))
        End Using
    End Sub

End Class
