''' <summary>
''' The wait window that the control shows while it checks and registers the ICL files.
''' </summary>
Public Class FVerifica
    Inherits FProceso

    Public Sub New()
        MyBase.New()
        Me.Label1.Text = "Verificando Archivo ICL"
        Me.Text = "Verificando"
    End Sub

End Class
