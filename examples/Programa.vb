''' <summary>
''' The host's part: reads the Lector settings file named on the command line, hands it to the
''' control and shows the control in a form.
''' </summary>
Public Module Programa

    <STAThread()>
    Public Sub Main(ByVal args() As String)
        Dim control As New AutorizaCheck21.GridConsultaC21()
        control.AtributoXml = IO.File.ReadAllText(args(0))
        Dim ventana As New Form()
        ventana.Text = "AutorizaCheck21"
        ventana.ClientSize = control.Size
        ventana.Controls.Add(control)
        Application.Run(ventana)
    End Sub

End Module
