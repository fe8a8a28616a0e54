' When the Load event fires, the class works through every .payload file in PathFiles. It first
' confirms that the folder exists and that CheckFtp can list the server. For each payload it then
' copies the payload and its .CTRL partner into a BackUp_ subfolder named after the current
' second, and passes both to UploadFile. The log and remittance calls on the proxy handed to the
' constructor run only when both uploads return True. CheckFtp and UploadFile build their URLs
' from the same server, port and credential properties.
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Net

''' <summary>
''' Checks the FTP server, backs up each payload in PathFiles with its control file into a
''' per-second BackUp_ folder, uploads both, then records the transmission and remittance status
''' through the service. The FTP helpers read the Ftp* properties, which must be set before they are
''' called.
''' </summary>
Public Class FTPWachovia

#Region " Variables "
#Region " Constants "
    Private Const KEY_FIRSTRUN As String = "FirstRun"
    Private Const KEY_FTP_USER As String = "User"
    Private Const KEY_FTP_PWD As String = "Password"
    Private Const KEY_FTP_SERVER As String = "FtpServer"
    Private Const KEY_FTP_PORT As String = "FtpPort"
    Private Const KEY_WS_MONITOREO As String = "WsMonitoreo"
    Private Const KEY_WS_USR As String = "WsUsr150"
    Private Const SUB_KEY As String = "SOFTWARE\LANDEVAN"
    Private Const SUB_KEY_FTP As String = "FtpConfig"
    Private Const SUB_KEY_WS As String = "WebServices"

#End Region
    ''' <summary>
    ''' Upload percentage (0 to 100) for the file UploadFile is currently sending; it is
    ''' recalculated after each buffer is read.
    ''' </summary>
    Private pProgress As Long
    Private pPathFiles As String
    ''' <summary>
    ''' The proxy, ticket and project id come only from the constructor and are passed unchanged to
    ''' every service call.
    ''' </summary>
    Private proxy As WsCheques.WsCheques
    Private ticket As WsCheques.IDTicket
    Private proyectoId As Integer
    Private _tipoLote As Integer
    Private pFtpCarpet As String
    Private pFtpPassword As String
    Private pFtpPort As String
    Private pFtpServerIP As String
    Private pFtpUserId As String
#End Region


#Region " Propiedades "
    Public Property PathFiles() As String
        Get
            Return pPathFiles
        End Get
        Set(ByVal Value As String)
            pPathFiles = Value
        End Set
    End Property
    Public Property TipoLoteW() As Integer
        Get
            Return _tipoLote
        End Get
        Set(ByVal Value As Integer)
            _tipoLote = Value
        End Set
    End Property
    Public Property FtpCarpet() As String
        Get
            Return pFtpCarpet
        End Get
        Set(ByVal Value As String)
            pFtpCarpet = Value
        End Set
    End Property
    Public Property FtpPassword() As String
        Get
            Return pFtpPassword
        End Get
        Set(ByVal Value As String)
            pFtpPassword = Value
        End Set
    End Property
    Public Property FtpPort() As String
        Get
            Return pFtpPort
        End Get
        Set(ByVal Value As String)
            pFtpPort = Value
        End Set
    End Property
    Public Property FtpServerIP() As String
        Get
            Return pFtpServerIP
        End Get
        Set(ByVal Value As String)
            pFtpServerIP = Value
        End Set
    End Property
    Public Property FtpUserId() As String
        Get
            Return pFtpUserId
        End Get
        Set(ByVal Value As String)
            pFtpUserId = Value
        End Set
    End Property
#End Region

#Region " Constructor "
    ''' <summary>
    ''' The Ftp* properties and PathFiles are set after construction, so they must be assigned
    ''' before the Load event runs.
    ''' </summary>
    Public Sub New(ByRef proxy As WsCheques.WsCheques, ByRef ticket As WsCheques.IDTicket, ByRef proyectoId As Integer)
        MyBase.New()
        InitializeComponent()
        Me.proxy = proxy
        Me.ticket = ticket
        Me.proyectoId = proyectoId
    End Sub
#End Region

#Region " Metodos "

    Private Sub FTPWachovia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim InicioT As Date
        Dim FinT As Date


        ' DirectoryInfo.ToString returns the path as given, so the existence check and the alert
        ' both use the raw PathFiles text.
        Dim diFiles As New DirectoryInfo(pPathFiles)
        Dim aryFi As FileInfo()
        If Directory.Exists(diFiles.ToString) Then
            aryFi = diFiles.GetFiles("*.payload")
        Else
            MessageBox.Show("La ruta " & diFiles.ToString & " no se puede localizar.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' A server that does not answer or refuses the login shows its error, and nothing is sent.
        If Not CheckFtp() Then Exit Sub
        ' If the folder has no .payload files, the loop does nothing, but the completion message
        ' still appears.
        For Each fi As FileInfo In aryFi
            InicioT = Date.Now
            Dim PathBkp As String = ""
            ' The name is MMddyyyy followed by two-digit hour, minute and second, so payloads
            ' handled within the same second share one backup folder.
            PathBkp = Date.Now.ToString("MMddyyyy") & Format(Date.Now.Hour, "00") & Format(Date.Now.Minute, "00") & Format(Date.Now.Second, "00")
            Dim PathDestRemesas As String = ""
            ' A backslash is added only when PathFiles lacks one; "C:\out" and "C:\out\" both give
            ' "C:\out\BackUp_" plus the stamp.
            PathDestRemesas = pPathFiles & IIf(Mid(Trim(pPathFiles), Len(Trim(pPathFiles)), 1) = "\", "", "\") & "BackUp_" & PathBkp

            ' Removing the last 8 characters strips ".payload", so "batch.payload" pairs with
            ' "batch.CTRL".
            Dim NombreArchivoCtrl As String = Mid(fi.Name, 1, Len(fi.Name) - 8) & ".CTRL"
            If Directory.Exists(PathDestRemesas) = False Then
                Directory.CreateDirectory(PathDestRemesas)
            End If

            fi.CopyTo(PathDestRemesas & IIf(Mid(Trim(PathDestRemesas), Len(Trim(PathDestRemesas)), 1) = "\", "", "\") & fi.Name, True)
            ' If the .CTRL file is missing, File.Copy throws. Load does not catch this, so the
            ' remaining payloads are not processed.
            File.Copy(pPathFiles & IIf(Mid(Trim(pPathFiles), Len(Trim(pPathFiles)), 1) = "\", "", "\") & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".CTRL", PathDestRemesas & IIf(Mid(Trim(PathDestRemesas), Len(Trim(PathDestRemesas)), 1) = "\", "", "\") & Mid(fi.Name, 1, Len(fi.Name) - 8) & ".CTRL", True)

            ' The log and status update run only after both copies and both uploads have succeeded.
            If UploadFile(fi.FullName) AndAlso UploadFile(Path.Combine(fi.DirectoryName, NombreArchivoCtrl)) Then
                FinT = Date.Now
                InsertaLogTransmisionCD(fi.Name, "Completada", "WELLS FARGO", InicioT, FinT, _tipoLote)
                UpdateRemesasStatus(fi.Name)
            End If
        Next
        ' This message is shown after the loop whatever each upload returned.
        MessageBox.Show("Transmisión completada, para la impresión del Reporte ingrese al Log de Transmisiones", "Información", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Asks the server for a directory listing with the configured credentials, and treats any
    ''' response as proof that the host answers and accepts the login.
    ''' </summary>
    Private Function CheckFtp() As Boolean
        Try
            Dim ftpServer As String = ""
            If (pFtpPort IsNot Nothing AndAlso pFtpPort.Trim.Length > 0) Then
                If InStrRev(FtpServerIP, "/") = Len(FtpServerIP) Then FtpServerIP = Mid(FtpServerIP, 1, Len(FtpServerIP) - 1)
                ftpServer = FtpServerIP & ":" & pFtpPort
            Else
                ftpServer = FtpServerIP
            End If

            ' New Uri throws UriFormatException for a malformed address; only WebException is
            ' caught below, so that error reaches Load.
            Dim ftpWebRequest As FtpWebRequest = CType(WebRequest.Create(New Uri(ftpServer)), FtpWebRequest)
            ftpWebRequest.Credentials = New NetworkCredential(pFtpUserId, pFtpPassword)
            ftpWebRequest.KeepAlive = True
            ftpWebRequest.UsePassive = True
            ftpWebRequest.Method = WebRequestMethods.Ftp.ListDirectory
            Dim response As FtpWebResponse = CType(ftpWebRequest.GetResponse, FtpWebResponse)
            response.Close()
            Return True
        Catch ex As System.Net.WebException
            ' For protocol errors the server's own status text is shown; for other failures, such
            ' as timeouts or name lookups, the exception message is shown.
            MessageBox.Show(If(ex.Status = WebExceptionStatus.ProtocolError, CType(ex.Response, FtpWebResponse).StatusDescription, ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Uploads one local file to the server root under its own name and returns True when it is
    ''' fully written. A missing file raises an IOException, which is not caught here.
    ''' </summary>
    Private Function UploadFile(ByVal filePath As String) As Boolean
        Try
            Dim ftpServer As String = ""
            Dim fi As New FileInfo(filePath)
            If (pFtpPort IsNot Nothing AndAlso pFtpPort.Trim.Length > 0) Then
                If InStrRev(FtpServerIP, "/") = Len(FtpServerIP) Then FtpServerIP = Mid(FtpServerIP, 1, Len(FtpServerIP) - 1)
                ftpServer = FtpServerIP & ":" & pFtpPort & "/" & fi.Name
            Else
                ftpServer = FtpServerIP & "/" & fi.Name
            End If

            Dim ftpWebRequest As FtpWebRequest = CType(WebRequest.Create(New Uri(ftpServer)), FtpWebRequest)
            ftpWebRequest.Credentials = New NetworkCredential(pFtpUserId, pFtpPassword)
            ftpWebRequest.KeepAlive = False
            ftpWebRequest.Method = WebRequestMethods.Ftp.UploadFile
            ftpWebRequest.UsePassive = True

            ftpWebRequest.UseBinary = True
            ' ContentLength is set from the file size before the request stream is opened.
            ftpWebRequest.ContentLength = fi.Length

            Dim buffLength As Integer = 1024
            Dim buff(buffLength - 1) As Byte
            Dim cont As Integer
            Dim totalBytes As Long = 0

            ' The nested Using blocks close the request stream and the file even if a write
            ' throws.
            Using fs As FileStream = fi.OpenRead()
                Using stm As Stream = ftpWebRequest.GetRequestStream

                    ' An empty file returns 0 on the first read, so the loop never runs and the
                    ' percentage is not computed.
                    cont = fs.Read(buff, 0, buffLength)

                    While cont <> 0
                        stm.Write(buff, 0, cont)
                        cont = fs.Read(buff, 0, buffLength)
                        totalBytes += cont
                        If (cont <= 0) Then totalBytes = fs.Length
                        ' For a 2500-byte file the reads return 1024, 1024, 452 and 0. The running
                        ' totals are 1024, 1476, then 2500 forced on the final zero read, giving
                        ' 41, 59 and 100 percent.
                        pProgress = CLng(totalBytes * 100 / fs.Length)
                    End While

                    stm.Close()
                    fs.Close()
                End Using
            End Using
            Return True
        Catch ex As System.Net.WebException
            MessageBox.Show(If(ex.Status = WebExceptionStatus.ProtocolError, CType(ex.Response, FtpWebResponse).StatusDescription, ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes the log entry straight to the service and returns its result; Load ignores that
    ''' value.
    ''' </summary>
    Public Function InsertaLogTransmisionCD(ByVal nombreArchivo As String, ByVal estadoTransmision As String, ByVal bancoDestino As String, ByRef fechaInicio As Date, ByRef fechaFin As Date, ByVal tipoLote As Integer) As Long
        InsertaLogTransmisionCD = proxy.GuardaLogConnectDirect(ticket, Me.proyectoId, nombreArchivo, estadoTransmision, bancoDestino, fechaInicio, fechaFin, tipoLote)
    End Function

    ''' <summary>
    ''' The file name passed in is the payload's name.
    ''' </summary>
    Public Function UpdateRemesasStatus(ByVal fileName As String) As Boolean
        UpdateRemesasStatus = proxy.Update_RemesasStatus(ticket, Me.proyectoId, fileName)
    End Function

#End Region
End Class
