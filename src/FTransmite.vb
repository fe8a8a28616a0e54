' When the form loads, each .payload file in PathICL is handed off together with its ".c" partner.
' Both are first backed up into a timestamped BackUp_ folder under PathICL. The payload is then
' moved to PathCopyICL, and the ".c" file is copied there and moved to PathCopyC. After each file
' the transmission log and remittance status are sent through the service. The path properties
' must be set before the form loads, and the service calls need the three-argument constructor,
' because only it sets proxy, ticket and project id.
Imports System.IO

Public Class FTransmite
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim proxy As WsCheques.WsCheques
    Dim ticket As WsCheques.IDTicket
    Dim proyectoId As Integer


    Public Sub New(ByRef proxy As WsCheques.WsCheques, ByRef ticket As WsCheques.IDTicket, ByRef proyectoId As Integer)
        InitializeComponent()
        Me.proxy = proxy
        Me.ticket = ticket
        Me.proyectoId = proyectoId

    End Sub
    Private _PathICL As String
    Private _PathCopyICL As String
    Private _PathCopyC As String
    Private _wsurl As String
    Private _tipoLote As Integer
    Public Property PathICL() As String
        Get
            Return _PathICL
        End Get
        Set(ByVal Value As String)
            _PathICL = Value
        End Set
    End Property
    Public Property PathCopyICL() As String
        Get
            Return _PathCopyICL
        End Get
        Set(ByVal Value As String)
            _PathCopyICL = Value
        End Set
    End Property
    Public Property PathCopyC() As String
        Get
            Return _PathCopyC
        End Get
        Set(ByVal Value As String)
            _PathCopyC = Value
        End Set
    End Property

    Public Property wsurl() As String
        Get
            Return _wsurl
        End Get
        Set(ByVal Value As String)
            _wsurl = Value
        End Set
    End Property
    Public Property TipoLote() As Integer
        Get
            Return _tipoLote
        End Get
        Set(ByVal Value As Integer)
            _tipoLote = Value
        End Set
    End Property

    Private Sub FTransmite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both destination roots get a trailing backslash when they lack one, so file names can be
        ' appended directly; "D:\send" becomes "D:\send\".
        Dim PathDestRemesas As String = PathCopyICL & IIf(Mid(Trim(PathCopyICL), Len(Trim(PathCopyICL)), 1) = "\", "", "\")
        Dim PathRemesasEnv As String = PathCopyC & IIf(Mid(Trim(PathCopyC), Len(Trim(PathCopyC)), 1) = "\", "", "\")
        Dim diFiles As New DirectoryInfo(PathICL)
        Dim aryFi As FileInfo()
        Dim AhoraIni As Date
        Dim AhoraFin As Date

        ' There is no existence check, so a missing PathICL makes GetFiles throw
        ' DirectoryNotFoundException.
        aryFi = diFiles.GetFiles("*.payload")
        For Each fi As FileInfo In aryFi
            AhoraIni = Date.Now
            Dim PathBkp As String = ""
            PathBkp = Format(Date.Now, "MMddyyyy") & Format(Date.Now.Hour, "00") & Format(Date.Now.Minute, "00") & Format(Date.Now.Second, "00")
            Dim PathDestRemesas2 As String = ""
            PathDestRemesas2 = PathICL & IIf(Mid(Trim(PathICL), Len(Trim(PathICL)), 1) = "\", "", "\") & "BackUp_" & PathBkp

            If Directory.Exists(PathDestRemesas2) = False Then
                Directory.CreateDirectory(PathDestRemesas2)
            End If

            ' The backups are taken before the move, so copies stay under PathICL after the
            ' originals leave it. Dropping the last 8 characters removes ".payload", so
            ' "batch.payload" pairs with "batch.c".
            fi.CopyTo(PathDestRemesas2 & IIf(Mid(Trim(PathDestRemesas2), Len(Trim(PathDestRemesas2)), 1) = "\", "", "\") & fi.Name, True)
            File.Copy(PathICL & IIf(Mid(Trim(PathICL), Len(Trim(PathICL)), 1) = "\", "", "\") & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c", PathDestRemesas2 & IIf(Mid(Trim(PathDestRemesas2), Len(Trim(PathDestRemesas2)), 1) = "\", "", "\") & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c", True)

            ' FileInfo.MoveTo throws if PathCopyICL already holds a file of this name.
            fi.MoveTo(PathDestRemesas & fi.Name)
            If File.Exists(PathDestRemesas & fi.Name) Then
                ' File.Copy is called without overwrite, so an existing ".c" of the same name in
                ' PathCopyICL throws. The copy runs before the move, so the ".c" file ends up in
                ' both destinations.
                File.Copy(PathICL & "\" & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c", PathDestRemesas & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c")
                File.Move(PathICL & "\" & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c", PathRemesasEnv & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".c")

            End If

            AhoraFin = Date.Now

            ' The log and status update run for every payload reached, whether or not the branch
            ' above ran.
            InsertaLogTransmisionCD(fi.Name, "Completada", "BOFA", AhoraIni, AhoraFin, _tipoLote)
            UpdateRemesasStatus(fi.Name)

        Next

    End Sub
    Public Function InsertaLogTransmisionCD(ByVal nombreArchivo As String, ByVal estadoTransmision As String, ByVal bancoDestino As String, ByRef fechaInicio As Date, ByRef fechaFin As Date, ByVal tipoLote As Integer) As Long
        InsertaLogTransmisionCD = proxy.GuardaLogConnectDirect(ticket, Me.proyectoId, nombreArchivo, estadoTransmision, bancoDestino, fechaInicio, fechaFin, tipoLote)
    End Function

    Public Function UpdateRemesasStatus(ByVal fileName As String) As Boolean
        UpdateRemesasStatus = proxy.Update_RemesasStatus(ticket, Me.proyectoId, fileName)
    End Function


End Class
