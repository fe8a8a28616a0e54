''' <summary>
''' Jobs 10 and 11: the transmission of the generated files of each bank.
''' </summary>
Public Class TransmisionTests

    <Fact>
    Public Sub TransmitirBofaDejaLosArchivosEnSusCarpetasYLosRegistra()
        Using e As New Escenario()
            ' Autoriza returns the folder with the generated files for destination 0. The payload
            ' is read now because a successful transmission leaves that folder empty.
            Dim carpeta As String = GeneracionTests.Autoriza(e, 0)
            Dim nombre As String = Path.GetFileNameWithoutExtension(Directory.GetFiles(carpeta, "*.payload").Single())
            Dim payload() As Byte = File.ReadAllBytes(carpeta & nombre & ".payload")
            e.Consulta("Por Transmitir")
            e.Pulsa("btnTransmitir")
            Assert.Equal("Transmisión completada, para la impresión del Reporte ingrese al Log de Transmisiones", e.Mensajes.Last())
            Assert.Equal(payload, File.ReadAllBytes(e.Trabajo & "bofa/icl/" & nombre & ".payload"))
            Assert.True(File.Exists(e.Trabajo & "bofa/icl/" & nombre & ".c"))
            Assert.True(File.Exists(e.Trabajo & "bofa/con/" & nombre & ".c"))
            ' The files leave the folder itself, and exactly one BackUp_ subfolder keeps copies of
            ' them.
            Assert.Empty(Directory.GetFiles(carpeta))
            Dim respaldo As String = Directory.GetDirectories(carpeta, "BackUp_*").Single()
            ' Sorting by name makes the comparison independent of file order, and .c sorts before
            ' .payload.
            Assert.Equal(New String() {nombre & ".c", nombre & ".payload"}, Directory.GetFiles(respaldo).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            ' The log line, read from e.Salida, gives the file count, the payload name, the status
            ' and the bank.
            Assert.Contains("BITACORA: 1 | " & nombre & ".payload | Completada | BOFA |", e.Salida)
            e.Consulta("Transmitido")
            ' After transmission, the Transmitido query for the default destination lists
            ' documents 1, 2, 4, 5 and 11.
            Assert.Equal(New String() {"1", "2", "4", "5", "11"}, e.Columna("NUM"))
        End Using
    End Sub

    <Fact>
    Public Sub TransmitirWellsFargoSubeElParPorFtpYLoRegistra()
        Using e As New Escenario(ftp:=True)
            Dim carpeta As String = GeneracionTests.Autoriza(e, 1)
            Dim nombre As String = Path.GetFileNameWithoutExtension(Directory.GetFiles(carpeta, "*.payload").Single())
            e.Consulta("Por Transmitir", destino:=1)
            e.Pulsa("btnTransmitir")
            Assert.Equal("Transmisión completada, para la impresión del Reporte ingrese al Log de Transmisiones", e.Mensajes.Last())
            ' Each of the .payload and .CTRL files must arrive in the work folder's ftp directory
            ' identical to its generated copy and also appear in the single BackUp_ subfolder.
            For Each extension As String In New String() {".payload", ".CTRL"}
                Assert.Equal(File.ReadAllBytes(carpeta & nombre & extension), File.ReadAllBytes(e.Trabajo & "ftp/" & nombre & extension))
                Assert.True(File.Exists(Directory.GetDirectories(carpeta, "BackUp_*").Single() & "/" & nombre & extension))
            Next
            Assert.Contains("BITACORA: 1 | " & nombre & ".payload | Completada | WELLS FARGO |", e.Salida)
            e.Consulta("Transmitido", destino:=1)
            Assert.Equal(New String() {"6", "7", "8"}, e.Columna("NUM"))
        End Using
    End Sub

    ''' <summary>
    ''' A server that refuses the login shows its reply; one that does not answer, the reason.
    ''' </summary>
    <Theory>
    <InlineData(True, "530")>
    <InlineData(False, "Unable to connect to the remote server")>
    Public Sub UnFtpQueRechazaElAccesoONoRespondeMuestraSuErrorYNoRegistraNada(ByVal ftp As Boolean, ByVal mensaje As String)
        ' The wrong password, otra, gets a reply starting with 530 when the server is running.
        ' With ftp off, the connection itself fails.
        Using e As New Escenario(ftp:=ftp, claveFtp:="otra")
            GeneracionTests.Autoriza(e, 1)
            e.Consulta("Por Transmitir", destino:=1)
            e.Pulsa("btnTransmitir")
            Assert.StartsWith(mensaje, e.Mensajes.Last())
            ' A failed attempt must leave nothing uploaded and no BITACORA line, and documents 6,
            ' 7 and 8 must still be pending.
            Assert.Empty(Directory.GetFiles(e.Trabajo & "ftp"))
            Assert.DoesNotContain("BITACORA", e.Salida)
            e.Consulta("Por Transmitir", destino:=1)
            Assert.Equal(New String() {"6", "7", "8"}, e.Columna("NUM"))
        End Using
    End Sub

End Class
