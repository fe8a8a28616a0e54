''' <summary>
''' Jobs 1 and 2: the load and the queries, against the seed of the WsCheques stand-in.
''' </summary>
Public Class ConsultaTests

    <Fact>
    Public Sub LaCargaPideTicketYLlenaLasSucursales()
        Using e As New Escenario()
            ' The load alone fills the branch list. Index 0, "TODAS", is what Consulta's sucursal
            ' 0 picks.
            Assert.Equal(New String() {"TODAS", "010001 - CENTRO", "020015 - MINERVA"}, Escenario.Lista(e.Busca(Of ComboBox)("sucursales")))
            Assert.Equal("TODAS", e.Busca(Of ComboBox)("sucursales").Text)
            ' Focus returns True only when the control can take focus, which needs the form that
            ' Escenario shows.
            Assert.True(e.Grid.Focus())
            Assert.True(e.Busca(Of ComboBox)("Filtro").Focus())
        End Using
    End Sub

    <Fact>
    Public Sub CadaEstadoMuestraSusDocumentosConCuentaYTotal()
        Using e As New Escenario()
            ' With the defaults this queries destination 0 (BOfA), every branch, from 1 to 31
            ' December 2026.
            e.Consulta("Por Generar")
            Assert.Equal(New String() {"1", "2", "4", "5"}, e.Columna("NUM"))
            Assert.Equal("4", e.Busca(Of TextBox)("txtTotalDocs").Text)
            ' This is the sum of the amounts of the four rows, 2,350.75 of them from document 2.
            Assert.Equal("4,876.84", e.Busca(Of TextBox)("txtImporteTotal").Text)
            Assert.Equal("2,350.75", e.Filas.Rows(1)("IMPORTE"))
            Assert.Equal("010001", e.Filas.Rows(1)("PLAZA"))
            Assert.Equal("000100100000002", e.Filas.Rows(1)("SECUENCIA"))
            Assert.True(e.Busca(Of Button)("Button1").Enabled)

            e.Consulta("Por Transmitir")
            Assert.Equal(New String() {"10"}, e.Columna("NUM"))
            Assert.True(e.Busca(Of Button)("btnTransmitir").Enabled)

            e.Consulta("Transmitido")
            Assert.Equal(New String() {"11"}, e.Columna("NUM"))
            Assert.Equal("275.30", e.Busca(Of TextBox)("txtImporteTotal").Text)
            ' Had any of the three queries raised a message box, the timer would have kept its
            ' text here.
            Assert.Empty(e.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub SinEstadoSoloAvisa()
        Using e As New Escenario()
            e.Consulta("")
            ' "" matches no item of Filtro, so no state is chosen. The query only warns, leaving
            ' the count at zero and Button1 off.
            Assert.Equal(New String() {"Seleccionar Filtro de busqueda"}, e.Mensajes)
            Assert.Equal("0", e.Busca(Of TextBox)("txtTotalDocs").Text)
            Assert.False(e.Busca(Of Button)("Button1").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LaConsultaFiltraPorSucursalFechasSistemaYDestino()
        Using e As New Escenario()
            ' Branch 2 is 020015 - MINERVA, leaving documents 4 and 5.
            e.Consulta("Por Generar", sucursal:=2)
            Assert.Equal(New String() {"4", "5"}, e.Columna("NUM"))
            ' Ending on Desde narrows the range to 1 December 2026 alone.
            e.Consulta("Por Generar", hasta:=Escenario.Desde)
            Assert.Equal(New String() {"1", "2"}, e.Columna("NUM"))
            e.Consulta("Por Generar", destino:=1)
            ' Consulta never sets Sistema, so the AS that the Wells Fargo destination gave it
            ' stays for the next query.
            Assert.Equal("AS", e.Busca(Of ComboBox)("Sistema").Text)
            Assert.Equal(New String() {"6", "7", "8"}, e.Columna("NUM"))
            e.Consulta("Por Generar", destino:=2)
            Assert.Equal(New String() {"6", "7", "8", "9"}, e.Columna("NUM"))
            Assert.Equal(New String() {"WELLS FARGO", "WELLS FARGO", "WELLS FARGO", "OTRO"}, e.Columna("DESTINO"))
            ' The OTRO document comes unticked and the Wells Fargo ones ticked.
            Assert.Equal(New String() {"Y", "Y", "Y", "N"}, e.Columna("SEL"))
        End Using
    End Sub

End Class
