''' <summary>
''' Jobs 6 and 7: select all but OTRO, and the CSV report of the shown documents.
''' </summary>
Public Class GridTests

    ''' <summary>
    ''' Column 13 is the cell behind SEL. Clearing it in all five rows turns every SEL value to N,
    ''' so Button4 is tried on a fully unchecked grid.
    ''' </summary>
    <Fact>
    Public Sub SeleccionarTodoMarcaTodoMenosOtro()
        Using e As New Escenario()
            ' With destino 2 the five rows arrive with only the third one unselected.
            e.Consulta("Por Generar", destino:=2)
            Assert.Equal(New String() {"Y", "Y", "N", "Y", "Y"}, e.Columna("SEL"))
            For i As Integer = 0 To 4
                e.Grid(i, 13) = False
            Next
            Assert.Equal(New String() {"N", "N", "N", "N", "N"}, e.Columna("SEL"))
            e.Pulsa("Button4")
            Assert.Equal(New String() {"Y", "Y", "N", "Y", "Y"}, e.Columna("SEL"))
            ' Row 0 and row 2 are read back as raw cell values to confirm that Button4 set the
            ' checkboxes themselves and not only the SEL text.
            Assert.Equal(True, e.Grid(0, 13))
            Assert.Equal(False, e.Grid(2, 13))
        End Using
    End Sub

    <Fact>
    Public Sub ElReporteCsvTieneUnaLineaPorDocumento()
        Using e As New Escenario()
            e.Consulta("Por Generar")
            e.Busca(Of ComboBox)("destinoc21").SelectedIndex = 1
            e.Pulsa("Button2")
            Assert.Equal(New String() {"El reporte se ha generado exitosamente"}, e.Mensajes)
            Dim lineas() As String = File.ReadAllLines(Directory.GetFiles(e.Trabajo & "bofa/reportes", "CSVcliente0*.csv").Single())
            ' Index 0 is the header, so indexes 2 and 4 are the second and fourth documents.
            Assert.Equal(5, lineas.Length)
            Assert.StartsWith("Moneda,Sistema,Destino,Producto,", lineas(0))
            Assert.Equal("DOLARES,T,BOFA,REM,CC100,MONTERREY CENTRO,2350.75,'010001,1001,F0002,2026/12/01,0001020260095934410054321,'000100100000002,C1001,CHEQUE,", lineas(2))
            Assert.StartsWith("DOLARES,T,BOFA,REM,CC200,GUADALAJARA MINERVA,45.99,'020015,1002,", lineas(4))
        End Using
    End Sub

End Class
