Imports System.Text

''' <summary>
''' Jobs 8 and 9: the X9.37 files of each bank, checked, registered, and their lots moved on.
''' </summary>
Public Class GeneracionTests

    ''' <summary>
    ''' Queries a destination (0 BOfA, 1 WELLS FARGO), picks it for the authorization and presses
    ''' "Autorizar"; returns the folder of the files.
    ''' </summary>
    Public Shared Function Autoriza(ByVal e As Escenario, ByVal destino As Integer) As String
        e.Consulta("Por Generar", destino:=destino)
        e.Busca(Of ComboBox)("destinoc21").SelectedIndex = destino + 1
        e.Pulsa("Button1")
        Return e.Trabajo & If(destino = 0, "bofa/check21/BOFA", "wf/check21/WELLSFARGO") & Date.Today.ToString("yyyyMMdd") & "/"
    End Function

    <Fact>
    Public Sub AutorizarBofaGeneraRegistraYPasaAPorTransmitir()
        Using e As New Escenario()
            Dim carpeta As String = Autoriza(e, 0)
            Assert.Equal(New String() {"Este proceso genera los archivos de salida para BOFA, ¿desea continuar?", "La generación ha terminado con exito. Identificación de Symevex: 26009593"}, e.Mensajes)
            Dim nombre As String = Path.GetFileNameWithoutExtension(Directory.GetFiles(carpeta, "*.payload").Single())
            Assert.True(File.Exists(carpeta & nombre & ".c"))
            Assert.Contains("ARCHIVOS: 1 | " & nombre & ".payload | 1 | " & New FileInfo(carpeta & nombre & ".payload").Length, e.Salida)
            Assert.Contains("DETALLE: 4 | 1 | 000100200000002 | 1 | 2 | 4 | 45.99", e.Salida)
            Assert.Equal(0, e.Filas.Rows.Count)
            e.Consulta("Por Transmitir")
            Assert.Equal(New String() {"1", "2", "4", "5", "10"}, e.Columna("NUM"))
        End Using
    End Sub

    <Fact>
    Public Sub AutorizarWellsFargoGeneraRegistraYPasaAPorTransmitir()
        Using e As New Escenario()
            Dim carpeta As String = Autoriza(e, 1)
            Assert.Equal(New String() {"Este proceso genera los archivos de salida para WELLS FARGO, ¿desea continuar?", "La generación ha terminado con exito. ECE Institution Routing Number: 121000248"}, e.Mensajes)
            Dim nombre As String = Path.GetFileNameWithoutExtension(Directory.GetFiles(carpeta, "*.payload").Single())
            Assert.True(File.Exists(carpeta & nombre & ".CTRL"))
            Assert.Contains("ARCHIVOS: 1 | " & nombre & ".payload | 2 |", e.Salida)
            Assert.Contains("DETALLE: 3 | 1 | 000100400000001 | 1 | 2 | 3 | 640", e.Salida)
            e.Consulta("Por Transmitir", destino:=1)
            Assert.Equal(New String() {"6", "7", "8"}, e.Columna("NUM"))
        End Using
    End Sub

    ''' <summary>
    ''' A file that the service fails to register is not left to be transmitted: the error shows,
    ''' the file goes, no item is registered and the documents stay to be generated.
    ''' </summary>
    <Fact>
    Public Sub UnArchivoQueNoSeRegistraSeBorraYSusDocumentosSiguenPorGenerar()
        Using e As New Escenario(falla:="InsArchivosC21")
            Dim carpeta As String = Autoriza(e, 0)
            Assert.StartsWith("Error al registrar el archivo BOFA", e.Mensajes.Last())
            Assert.Empty(Directory.GetFiles(carpeta))
            Assert.DoesNotContain("DETALLE", e.Salida)
            Assert.Equal(New String() {"1", "2", "4", "5"}, e.Columna("NUM"))
        End Using
    End Sub

    <Fact>
    Public Sub SinDestinoOSinSeleccionNoSeGeneraNada()
        Using e As New Escenario()
            e.Consulta("Por Generar")
            e.Pulsa("Button1")
            Assert.Equal(New String() {"Antes de autorizar, debe seleccionar un destino."}, e.Mensajes)
            e.Busca(Of ComboBox)("destinoc21").SelectedIndex = 1
            For i As Integer = 0 To 3
                e.Grid(i, 13) = False
            Next
            e.Pulsa("Button1")
            Assert.Equal(New String() {"Antes de autorizar, debe seleccionar un destino.", "Este proceso genera los archivos de salida para BOFA, ¿desea continuar?", "No hay ningún documento seleccionado", "No se Generaron los archivos"}, e.Mensajes)
            Assert.False(Directory.Exists(e.Trabajo & "bofa/check21"))
            Assert.Equal(New String() {"1", "2", "4", "5"}, e.Columna("NUM"))
        End Using
    End Sub

    ''' <summary>
    ''' Boxes unticked with the mouse, as Mono's grid takes it (the first click makes the cell the
    ''' current one, the next changes it), and left for another row keep their documents out: the
    ''' first row, which the grid holds in an edit of its own, and the second, which is written at once.
    ''' </summary>
    <Fact>
    Public Sub LosDocumentosDesmarcadosConElRatonQuedanFuera()
        Using e As New Escenario()
            e.Consulta("Por Generar")
            For fila As Integer = 0 To 1
                e.Selecciona(fila, 13)
                e.Clic(fila, 13)
            Next
            e.Selecciona(2)
            Assert.Equal(New String() {"N", "N", "Y", "Y"}, e.Columna("SEL"))
            e.Busca(Of ComboBox)("destinoc21").SelectedIndex = 1
            e.Pulsa("Button1")
            Assert.Equal("La generación ha terminado con exito. Identificación de Symevex: 26009593", e.Mensajes.Last())
            Assert.Contains("DETALLE: 2 | 1 | 000100200000002 |", e.Salida)
            Assert.DoesNotContain("| 0001001000000", e.Salida)
        End Using
    End Sub

    ''' <summary>
    ''' The records in order, each a 4-byte length and then EBCDIC, with the image after type 52;
    ''' a new bundle for the second branch; the counts and amounts of the controls; the images as
    ''' the stand-in stores them.
    ''' </summary>
    <Fact>
    Public Sub ElArchivoX937SeLeeRegistroPorRegistro()
        Using e As New Escenario()
            Dim carpeta As String = Autoriza(e, 0)
            Dim datos() As Byte = File.ReadAllBytes(Directory.GetFiles(carpeta, "*.payload").Single())
            Dim ebcdic As Encoding = Encoding.GetEncoding(37)
            Dim registros As New List(Of String)
            Dim imagenes As New List(Of Byte())
            Dim i As Integer = 0
            Do While i < datos.Length
                Dim largo As Integer = CInt(datos(i)) << 24 Or CInt(datos(i + 1)) << 16 Or CInt(datos(i + 2)) << 8 Or datos(i + 3)
                Dim texto As String = ebcdic.GetString(datos, i + 4, Math.Min(largo, 117))
                If texto.StartsWith("52") Then
                    imagenes.Add(datos.Skip(i + 4 + 117).Take(largo - 117).ToArray())
                    Assert.Equal(largo - 117, CInt(texto.Substring(110, 7)))
                Else
                    Assert.Equal(80, largo)
                End If
                registros.Add(texto)
                i += 4 + largo
            Loop
            Dim item As String() = {"25", "50", "52", "50", "52"}
            Assert.Equal(New String() {"01", "10", "20"}.Concat(item).Concat(item).Concat({"70", "20"}).Concat(item).Concat(item).Concat({"70", "90", "99"}), registros.Select(Function(r) r.Substring(0, 2)))
            Assert.Equal("026009593", registros(1).Substring(13, 9))
            Assert.Equal("0002" & "000000385075", registros(13).Substring(2, 16))
            Assert.Equal("0002" & "000000102609", registros(25).Substring(2, 16))
            Assert.Equal("000002" & "00000004" & "00000000487684", registros(26).Substring(2, 28))
            Assert.Equal("00000028" & "00000004" & "0000000000487684", registros(27).Substring(8, 32))
            Assert.Equal("0000150000" & "000100100000001", registros(3).Substring(47, 25))
            Dim esperadas = {1, 2}.Select(Function(d) New Object() {1001, d}).Concat({4, 5}.Select(Function(d) New Object() {1002, d}))
            Dim n As Integer = 0
            For Each doc As Object() In esperadas
                Assert.Equal(File.ReadAllBytes(Escenario.Tiff(doc(0), doc(1), "A")), imagenes(n))
                Assert.Equal(File.ReadAllBytes(Escenario.Tiff(doc(0), doc(1), "R")), imagenes(n + 1))
                n += 2
            Next
        End Using
    End Sub

End Class
