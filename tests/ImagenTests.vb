Imports System.Reflection

''' <summary>
''' Jobs 3, 4 and 5: the image of the current document, its back, and both saved to disk.
''' </summary>
Public Class ImagenTests

    ''' <summary>
    ''' Compares an in-memory image with a file by sampling every third pixel in each direction. A
    ''' 10×10 image checks x and y at 0, 3, 6 and 9, which is 16 pixels in all, so differences at
    ''' other pixels go unnoticed.
    ''' </summary>
    Private Shared Function MismaImagen(ByVal imagen As Image, ByVal archivo As String) As Boolean
        Dim a As New Bitmap(imagen)
        Using b As New Bitmap(archivo)
            ' Sizes are compared first so that GetPixel never reads outside the file bitmap's
            ' bounds.
            If a.Size <> b.Size Then Return False
            For x As Integer = 0 To a.Width - 1 Step 3
                For y As Integer = 0 To a.Height - 1 Step 3
                    If a.GetPixel(x, y).ToArgb() <> b.GetPixel(x, y).ToArgb() Then Return False
                Next
            Next
        End Using
        Return True
    End Function

    <Fact>
    Public Sub UnClicMuestraElAnversoYElDobleClicLoVoltea()
        Using e As New Escenario()
            e.Consulta("Por Generar")
            e.Selecciona(2)
            Dim foto As PictureBox = e.Busca(Of PictureBox)("Picture")
            Assert.True(MismaImagen(foto.Image, Escenario.Tiff(1002, 4, "A")))
            ' OnDoubleClick is protected on Control, so reflection invokes it to raise DoubleClick
            ' on the picture box as a user double-click would. The second call shows that flipping
            ' toggles back to the front side.
            Dim dobleClic As MethodInfo = GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            dobleClic.Invoke(foto, New Object() {EventArgs.Empty})
            Assert.True(MismaImagen(foto.Image, Escenario.Tiff(1002, 4, "R")))
            dobleClic.Invoke(foto, New Object() {EventArgs.Empty})
            Assert.True(MismaImagen(foto.Image, Escenario.Tiff(1002, 4, "A")))
            Assert.Empty(e.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub GuardarEscribeAnversoYReversoEnLaCarpetaDelDestino()
        Using e As New Escenario()
            e.Consulta("Por Generar")
            e.Selecciona(1)
            e.Pulsa("destino")
            Assert.Equal(New String() {"Seleccione el destino."}, e.Mensajes)

            e.Busca(Of ComboBox)("destinoc21").SelectedIndex = 1
            e.Pulsa("destino")
            Assert.StartsWith("El anverso y reverso del documento se han guardado exitosamente.", e.Mensajes.Last())
            For Each lado As String In New String() {"A", "R"}
                ' Saved files must match the source TIFFs byte for byte. Each target name pads 2
                ' to twenty digits, 00000000000000000002, then appends A or R and .tif.
                Assert.Equal(File.ReadAllBytes(Escenario.Tiff(1001, 2, lado)), File.ReadAllBytes(e.Trabajo & "bofa/imagenes/" & 2.ToString("D20") & lado & ".tif"))
            Next
        End Using
    End Sub

End Class
