''' <summary>
''' The wait window that the control shows while it generates the ICL files.
''' </summary>
Public Class FGenera
    Inherits FProceso

    Public Sub New()
        MyBase.New()
        Me.Label1.Text = "Generando Archivo ICL"
        Me.Text = "Generando"
    End Sub

End Class
