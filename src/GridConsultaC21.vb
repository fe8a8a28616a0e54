Imports System.Web.Services.Protocols
Imports System.IO
Imports AutorizaCheck21.KnowDotNet.KDNGrid
Imports ControlGenCheck21
Imports ControlGenCheck21.Utils
Imports System.Xml
Imports System.Globalization.CultureInfo


''' <summary>
''' User control that lists documents of the Remesas lot type from the WsCheques service, filtered
''' by date range, branch, system, destination and lot state. It shows each row's decrypted image
''' and lets the user change destinations. It generates output files for the chosen destination
''' through GCheck21, checks them against the selection and registers them, and then starts
''' transmission. Every service call passes the ticket obtained in the Load handler together with
''' ProyectoId.
''' </summary>
Public Class GridConsultaC21
        Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' XML settings text that must be assigned before the control loads; LoadAtributes reads the
    ''' service URL, every folder and the FTP settings from its /Lector child elements.
    ''' </summary>
    Private _atributoXml As String
    ''' <summary>
    ''' Created in the Load handler once LoadAtributes has supplied WsUrl; ticket is obtained right
    ''' after and passed to every later call on proxy.
    ''' </summary>
    Private proxy As WsCheques.WsCheques
    Private ticket As WsCheques.IDTicket
    Private _usuarioId As String
    Private _proyectoId As Int32
    Private _wsUrl As String

    Public result As Object = Nothing
    ''' <summary>
    ''' Filled by CGrid.GetClickedCellAndRow; ChangeImageByRow and Row_ExitInDestino use the clicked
    ''' column name to decide whether a click should reselect the whole row.
    ''' </summary>
    Public ClickedColumnName As String
    Public ClickedRowIndex As Integer

    ''' <summary>
    ''' Appended to report file names and incremented after each report, so two reports written in
    ''' the same minute and second of a session still get different names.
    ''' </summary>
    Public rcount As Integer = 0
    ''' <summary>
    ''' 1 or 2, set by VistaCheck21 from the Sistema text and reused by the state 6 requery in
    ''' Row_Deleting.
    ''' </summary>
    Public sist As Integer = 0
    ''' <summary>
    ''' Lot state of the last query: 6 for the POR GENERAR filter, 13 for POR TRANSMITIR and 14 for
    ''' TRANSMITIDO; VistaCheck21 enables or disables the action buttons from it.
    ''' </summary>
    Public filEdoLote As Integer = 0

    ''' <summary>
    ''' Lot types. The Load handler sets inttare and VistaCheck21 sets TipoLote to Remesas (3); the
    ''' other values only select alternative branches in the image-path and grid-style code.
    ''' </summary>
    Public Enum tipoloteEnum
        Cheques = 1
        Devoluciones = 2
        Remesas = 3
        RechazosRemesas = 4
    End Enum

    ''' <summary>
    ''' Destination combo column style; BuildDataRes attaches Row_Changed to its combo's TextChanged
    ''' so each destination edit goes to the service at once.
    ''' </summary>
    Public cs5 As CGridComboBoxStyle
    Public cs6 As CGridTextBoxStyle
    Public cs19 As CGridTextBoxStyle
    Dim _image As String
    Dim _sizew As String
    Dim _sizeh As String
    Dim _inttare As Integer
    Dim _imagesigned As String
    Dim _scontainer As String
    Dim _indeximages As Integer
    Dim _browseitem As Integer
    Dim _securitylevel As Integer
    Dim _publickey As String

    ''' <summary>
    ''' Raw DataSet returned by the last query, handed to BuildDataRes to build the grid.
    ''' </summary>
    Dim _dtt As New DataSet
    Dim _fecha_p As String
    Dim _originalbitmap As Bitmap
    Dim _fileconfigranger As String
    Dim _strdefaultnameRangerImage As String
    Dim _tl As Integer
    Dim dts As New DataSet
    ''' <summary>
    ''' Grid table built by BuildTable and filled by BuildDataRes. Its column order equals the grid
    ''' column order, which lets the code index grid cells with dtb.Columns.IndexOf and with fixed
    ''' numbers such as 1 for DESTINO and 13 for SEL.
    ''' </summary>
    Dim dtb As New DataTable
    Dim _fecha_c As String
    Dim _fecha_d As String
    Dim _fecha_h As String
    Dim _plzsuc As String
    Dim _isrowchanged As Boolean = False
    Dim _lastrow As Int32
    Dim _reseditedvalue As String
    Dim _plzsucid As String
    Dim _archivodeconfiguracion As String
    Dim _pathfileconfig As String
    Dim _lote As String
    Dim _moneda As String
    Dim _terminal As String
    ''' <summary>
    ''' MappingName choices for the table style built by FormatDGridTablesColumsForChecks, picked by
    ''' TipoLote.
    ''' </summary>
    Dim GSTR_TABLE_NAME_FOR_CHECKS As String = "Checks"
    Dim GSTR_TABLE_NAME_FOR_REMESAS As String = "Remesas"
    Dim _secureContainer As String
    Dim _cajaid As String = 1
    ''' <summary>
    ''' Count and summed IMPORTE of the rows exported to destination 1 in the current generation
    ''' run, compared afterwards with the totals read back from the generated files; _wCounter and
    ''' _wSumaImp do the same for destination 2.
    ''' </summary>
    Dim _bCounter As Long = 0
    Dim _bSumaImp As Double = 0
    Dim _wCounter As Long = 0
    Dim _wSumaImp As Double = 0
    ''' <summary>
    ''' Passed to the GCheck21 generation call and read afterwards: dsResumen has one row per output
    ''' file (column 0 the REGID that links dsDetalle, column 2 the file name, 3 and 4 passed as
    ''' bank id and size), dsDetalle the documents written.
    ''' </summary>
    Dim dsResumen As DataSet
    Dim dsDetalle As DataSet
    ''' <summary>
    ''' Destination filter sent to the queries: 1 or 2 for a single destination, 0 for both, mapped
    ''' from CatDestinoC21's index.
    ''' </summary>
    Dim DestinoSel As Integer

    ''' <summary>
    ''' Set to 1 while a loop writes grid cells, so DgridCW_CurrentCellChanged does not reload an
    ''' image for every cell touched; reset to 0 afterwards.
    ''' </summary>
    Public hitbutton As Integer = 0
    ''' <summary>
    ''' Key pair and public key of the current plaza, loaded by getKeys; _keypublic feeds image
    ''' decryption in QuitCif and becomes the generator's XmlKeys in Button1_Click.
    ''' </summary>
    Dim _keypair As String = ""
    Dim _keypublic As String = ""

    ''' <summary>
    ''' Settings for destination 2 read by LoadAtributes: image, report and output folders plus the
    ''' FTP server, port and credentials that btnTransmitir_Click hands to the FTP form.
    ''' </summary>
    Dim _PathImageW As String
    Dim _dPathW As String
    Dim _iPathW As String
    Dim _cPathW As String
    Dim _ftpW As String
    Dim _PuertoW As String
    Dim _ftpUsr As String
    Dim _ftpPass As String

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Property AtributoXml As String
        Get
            Return _atributoXml
        End Get
        Set(ByVal Value As String)
            _atributoXml = Value
        End Set
    End Property

    Public Property UsuarioId As String
        Get
            Return _usuarioId
        End Get
        Set(ByVal value As String)
            _usuarioId = value
        End Set
    End Property

    Public Property ProyectoId As Int32
        Get
            Return _proyectoId
        End Get
        Set(ByVal value As Int32)
            _proyectoId = value
        End Set
    End Property
    Public Property WsUrl As String
        Get
            Return _wsUrl
        End Get
        Set(ByVal value As String)
            _wsUrl = value
        End Set
    End Property

    Public Property PathImageW As String
        Get
            Return _PathImageW
        End Get
        Set(ByVal Value As String)
            _PathImageW = Value
        End Set
    End Property

    Public Property dPathW As String
        Get
            Return _dPathW
        End Get
        Set(ByVal Value As String)
            _dPathW = Value
        End Set
    End Property

    Public Property iPathW As String
        Get
            Return _iPathW
        End Get
        Set(ByVal Value As String)
            _iPathW = Value
        End Set
    End Property

    Public Property cPathW As String
        Get
            Return _cPathW
        End Get
        Set(ByVal Value As String)
            _cPathW = Value
        End Set
    End Property

    Public Property ftpW As String
        Get
            Return _ftpW
        End Get
        Set(ByVal Value As String)
            _ftpW = Value
        End Set
    End Property

    Public Property PuertoW As String
        Get
            Return _PuertoW
        End Get
        Set(ByVal Value As String)
            _PuertoW = Value
        End Set
    End Property

    Public Property ftpUsr As String
        Get
            Return _ftpUsr
        End Get
        Set(ByVal Value As String)
            _ftpUsr = Value
        End Set
    End Property

    Public Property ftpPass As String
        Get
            Return _ftpPass
        End Get
        Set(ByVal Value As String)
            _ftpPass = Value
        End Set
    End Property

    ''' <summary>
    ''' Base path passed to the image service by GetImagePath, and the prefix of image names built
    ''' for lot types other than Remesas.
    ''' </summary>
    Dim _pathimage As String
    Public Property PathImage As String
        Get
            Return _pathimage
        End Get
        Set(ByVal Value As String)
            _pathimage = Value
        End Set
    End Property

    Dim _iPath As String
    Public Property iPath As String
        Get
            Return _iPath
        End Get
        Set(ByVal Value As String)
            _iPath = Value
        End Set
    End Property

    Dim _cPath As String
    Public Property cPath As String
        Get
            Return _cPath
        End Get
        Set(ByVal Value As String)
            _cPath = Value
        End Set
    End Property

    Dim _dPath As String
    Public Property dPath As String
        Get
            Return _dPath
        End Get
        Set(ByVal Value As String)
            _dPath = Value
        End Set
    End Property

    Dim _iclPath As String
    Public Property iclPath As String
        Get
            Return _iclPath
        End Get
        Set(ByVal Value As String)
            _iclPath = Value
        End Set
    End Property

    Dim _conPath As String
    Public Property conPath As String
        Get
            Return _conPath
        End Get
        Set(ByVal Value As String)
            _conPath = Value
        End Set
    End Property

    Dim _ipathControl As String
    Public Property iPathControl As String
        Get
            Return _ipathControl
        End Get
        Set(ByVal Value As String)
            _ipathControl = Value
        End Set
    End Property

    Dim _respaldoBofa As String
    Public Property RespaldoBofa As String
        Get
            Return _respaldoBofa
        End Get
        Set(ByVal Value As String)
            _respaldoBofa = Value
        End Set
    End Property

    Dim _sPathFileServ As String
    Public Property sPathFileServ As String
        Get
            Return _sPathFileServ
        End Get
        Set(ByVal Value As String)
            _sPathFileServ = Value
        End Set
    End Property
    Dim _sProEjeServ As String
    Public Property sProEjeServ As String
        Get
            Return _sProEjeServ
        End Get
        Set(ByVal Value As String)
            _sProEjeServ = Value
        End Set
    End Property

    ''' <summary>
    ''' Parses AtributoXml and copies each /Lector child element into its property. Every element
    ''' must exist: SelectSingleNode returns Nothing for a missing one, reading InnerText then
    ''' throws, and the Load handler stops before the proxy is created.
    ''' </summary>
    Private Sub LoadAtributes()

        Dim objDom As New XmlDocument()
        ' With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
        ' settings text.
        objDom.XmlResolver = Nothing

        objDom.LoadXml(AtributoXml)
        Dim objNodo As XmlNode = objDom.DocumentElement()
        UsuarioId = objNodo.SelectSingleNode("/Lector/usuarioId").InnerText
        ' CInt throws when proyectoId is not numeric, which also stops loading.
        ProyectoId = CInt(objNodo.SelectSingleNode("/Lector/proyectoId").InnerText)
        WsUrl = objNodo.SelectSingleNode("/Lector/urlWs").InnerText

        iPathControl = objNodo.SelectSingleNode("/Lector/controlRutaGeneracion").InnerText
        sPathFileServ = objNodo.SelectSingleNode("/Lector/controlRutaFileServ").InnerText
        sProEjeServ = objNodo.SelectSingleNode("/Lector/controlRutaEjeServ").InnerText
        PathImage = objNodo.SelectSingleNode("/Lector/bofaRutaGeneracion").InnerText
        RespaldoBofa = objNodo.SelectSingleNode("/Lector/controlRutaRespaldoBofa").InnerText
        dPath = objNodo.SelectSingleNode("/Lector/bofaRutaReportes").InnerText
        iPath = objNodo.SelectSingleNode("/Lector/bofaRutaImagenes").InnerText
        cPath = objNodo.SelectSingleNode("/Lector/bofaRutaCheck21").InnerText
        iclPath = objNodo.SelectSingleNode("/Lector/bofaIclPath").InnerText
        conPath = objNodo.SelectSingleNode("/Lector/bofaConPath").InnerText

        PathImageW = objNodo.SelectSingleNode("/Lector/wachoviaRutaImagenes").InnerText
        dPathW = objNodo.SelectSingleNode("/Lector/wachoviaRutaGeneracion").InnerText
        iPathW = objNodo.SelectSingleNode("/Lector/wachoviaRutaReportes").InnerText
        cPathW = objNodo.SelectSingleNode("/Lector/wachoviaRutaCheck21").InnerText
        ftpW = objNodo.SelectSingleNode("/Lector/wachoviaFtpUrl").InnerText
        PuertoW = objNodo.SelectSingleNode("/Lector/wachoviaFtpPort").InnerText
        ftpUsr = objNodo.SelectSingleNode("/Lector/wachoviaFtpUser").InnerText
        ftpPass = objNodo.SelectSingleNode("/Lector/wachoviaFtpPass").InnerText

    End Sub


    ''' <summary>
    ''' Runs once when the control loads. It forces TLS 1.2, reads the settings, and creates the
    ''' proxy and ticket. It then resets pickers, combos and totals and saves the placeholder
    ''' picture. The action buttons stay off until a query finds rows, and the branch list is filled
    ''' with a leading TODAS entry.
    ''' </summary>
    Private Sub GridConsultaC21_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Queries and image paths in this control work with the Remesas lot type from here on.
        inttare = tipoloteEnum.Remesas
        Try
            ' Must be set before the first service call; a failure is only reported and loading
            ' continues with the default protocols.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        Catch ex As Exception
            MessageBox.Show(ex.Message, "No es posible usar TLS1.2", MessageBoxButtons.OK)
        End Try

        ' Runs before the proxy is built, since WsUrl and every folder come from the settings.
        LoadAtributes()

        proxy = New WsCheques.WsCheques
        proxy.Url = WsUrl

        Dim u As New Utils
        ' The ticket is kept for all later calls and is copied into the generator's own ticket
        ' type in Button1_Click.
        ticket = u.ObtainTicket(proxy, UsuarioId, ProyectoId)

        sucursales.Items.Clear()
        Fdesde.Format = DateTimePickerFormat.Short
        Fhasta.Format = DateTimePickerFormat.Short
        ' Each of these assignments can fire the SelectedIndexChanged handlers below, which set
        ' the other two combos, so the resulting selection depends on this order.
        Sistema.SelectedIndex = 0
        destinoc21.SelectedIndex = 0
        CatDestinoC21.SelectedIndex = 0
        Filtro.SelectedIndex = 0
        txtTotalDocs.Text = "0"
        txtImporteTotal.Text = "0"
        ' Captures the designer's picture before any document image replaces it; Consulta,
        ' GetImage and the error paths restore or copy it.
        SaveOriginalBitmap()
        ' Mono's DataGrid cannot lose the focus while it has no data source.
        DgridCW.DataSource = dtb
        ' Action buttons stay disabled until VistaCheck21 and BuildDataRes find rows for a state
        ' that allows them.
        Button4.Enabled = False
        destino.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = False
        btnTransmitir.Enabled = False
        ' Each branch row becomes columns 1 and 2 joined, then " - " and column 3; VistaCheck21
        ' later takes the first seven characters of the chosen entry as the plaza code.
        Dim ds As DataSet = GetSucursales()

        If Not sucursales Is Nothing Then

            Dim count2 As Integer
            For count2 = 0 To ds.Tables(0).Rows.Count - 1
                sucursales.Items.Add((ds.Tables(0).Rows(count2).Item(1) & ds.Tables(0).Rows(count2).Item(2)) & " - " & ds.Tables(0).Rows(count2).Item(3))
            Next

            sucursales.Items.Insert(0, "TODAS")
            sucursales.SelectedIndex = 0
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Focus and selection are tried inside an empty Try so an empty grid does not stop the reload;
    ''' the query runs behind the FProceso window and keys are then fetched for the plaza
    ''' VistaCheck21 set, "0" when TODAS is chosen.
    ''' </summary>
    Private Sub Reload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles reload.Click
        Try
            DgridCW.Focus()
            DgridCW.Refresh()
            DgridCW.Select(0)
        Catch ex As Exception
        End Try

        Dim vf As New FProceso
        destino.Enabled = False
        vf.Show()
        Consulta()
        vf.Close()
        getKeys()
    End Sub

    ''' <summary>
    ''' Generates output files for the checked rows of the chosen destination. It collects those
    ''' rows into a DATOS table and lets GCheck21 write the files, then re-reads them with
    ''' DesCodifica. Only when the document count and amount match does it register each file and
    ''' its documents and move their lots to state 13; on a mismatch it deletes the files. The grid
    ''' is requeried at the end in every case.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try
            DgridCW.Focus()
        Catch ex As Exception
        End Try

        'Variables para generación
        Dim ou As New ControlGenCheck21.GCheck21(iPathControl, RespaldoBofa, sPathFileServ, sProEjeServ, WsUrl)
        Dim ve As New FGenera()
        Dim vv As New FVerifica()

        ' The generator receives the current plaza's public key, last loaded by getKeys, and a
        ' copy of the ticket.
        ou.XmlKeys = _keypublic
        ou.ProyectoID = ProyectoId
        ' The generator references its own WsCheques service types, so its IDTicket is a distinct
        ' type; copiarPropiedades copies the values across by property name.
        ou.WsTicket = New ControlGenCheck21.WsCheques.IDTicket
        copiarPropiedades(ticket, ou.WsTicket)

        ' destinoc21 index 1 and 2 are the two destinations; index 0 means none is chosen and
        ' nothing is generated, though the grid is still requeried below.
        Select Case destinoc21.SelectedIndex
            Case 0 'Caso cuando no seleccione ningún destino
                MessageBox.Show("Antes de autorizar, debe seleccionar un destino.", "Información", MessageBoxButtons.OK)
                destinoc21.Focus()

            Case 1 'Caso cuando quieran generar los documentos con destino BOFA
                Dim Resp As DialogResult = MessageBox.Show("Este proceso genera los archivos de salida para BOFA, ¿desea continuar?", "Guardar", MessageBoxButtons.YesNo)
                If Resp = Windows.Forms.DialogResult.Yes Then

                    ve.Show()

                    ' plzsucBofa remembers the plaza of the previous exported row, so LoteBofa is
                    ' "S" only on the first row of each run of equal plazas: plazas P1, P1, P2
                    ' give S, empty, S. The flag goes into the one-character SUCURSAL column.
                    Dim plzsucBofa As String = ""
                    Dim LoteBofa As String = ""
                    Dim primer_BOFA As Boolean = False
                    Dim tb As DataTable = New DataTable()
                    Dim ds As DataSet = New DataSet()

                    ' Counts every checked row whatever its destination, so the "none selected"
                    ' message appears only when nothing is checked; checked rows of the other
                    ' destination alone leave the table empty and end in the "not generated"
                    ' message.
                    Dim contBOFA As Integer = 0 'Contador de documentos destino BOFA


                    ' Reset for each run so the verification covers only the rows exported now.
                    _bCounter = 0
                    _bSumaImp = 0


                    'Creamos la estructura del dataTable
                    tb = CrearTabla()

                    Dim i As Integer
                    ' txtTotalDocs holds the row count set by BuildDataRes; the text converts
                    ' implicitly to the loop bound, and "0" gives no iterations.
                    For i = 0 To Me.txtTotalDocs.Text - 1

                        'Buscamos en el datagrid los seleccionados
                        'Si es seleccionado, exportamos registros
                        If DgridCW(i, 13) = True Then

                            ' Column 13 is SEL and column 1 is DESTINO; only checked rows whose
                            ' destination text matches this branch are exported.
                            If UCase(DgridCW(i, 1).Trim()) = "BOFA" Then 'Generamos solo las remesas con destino BOFA
                                LoteBofa = ""
                                If plzsucBofa <> DgridCW(i, dtb.Columns.IndexOf("PLAZA")) Then
                                    LoteBofa = "S"
                                End If
                                plzsucBofa = DgridCW(i, dtb.Columns.IndexOf("PLAZA"))

                                ' NUM holds the DOCUMENTOID from the query; it is stored as the
                                ' DATOS row's DOCUMENTOID.
                                Dim ContR As Long = CLng(DgridCW(i, dtb.Columns.IndexOf("NUM")))

                                'Hacemos un llamado a la funcion AddRowDatos
                                'Aqui se cargan todos los registros con destino "BOFA" que vienen en el DatGrid seleccionados
                                'Se cargan en el DataTable

                                AddRowDatos(tb, DgridCW(i, dtb.Columns.IndexOf("PLAZA")), DgridCW(i, dtb.Columns.IndexOf("CCOSTO")), DgridCW(i, dtb.Columns.IndexOf("DESC")), DgridCW(i, dtb.Columns.IndexOf("LOTE")), DgridCW(i, dtb.Columns.IndexOf("FOLIO")), DgridCW(i, dtb.Columns.IndexOf("FECHAP")), DgridCW(i, dtb.Columns.IndexOf("BANDA")), DgridCW(i, dtb.Columns.IndexOf("IMPORTE")), DgridCW(i, dtb.Columns.IndexOf("MONEDA")), DgridCW(i, dtb.Columns.IndexOf("CONS")), DgridCW(i, dtb.Columns.IndexOf("C1")), DgridCW(i, dtb.Columns.IndexOf("C2")), DgridCW(i, dtb.Columns.IndexOf("C3")), DgridCW(i, dtb.Columns.IndexOf("C4")), DgridCW(i, dtb.Columns.IndexOf("SISTEMA")), DgridCW(i, dtb.Columns.IndexOf("SECUENCIA")), DgridCW(i, dtb.Columns.IndexOf("CLIENTE")), LoteBofa, ContR)

                                ' Running count and amount of exported rows, compared with the
                                ' files' own totals after generation.
                                _bCounter = _bCounter + 1
                                _bSumaImp = _bSumaImp + DgridCW(i, dtb.Columns.IndexOf("IMPORTE"))

                            End If
                            contBOFA = contBOFA + 1
                        End If ' Fin del If


                    Next

                    'Ponemos el DataTable en un DataSet
                    If tb.Rows.Count > 0 Then
                        ' Merge copies the rows into the empty DataSet; the generator receives it
                        ' with its first table named DATOS.
                        ds.Merge(tb)
                        ds.Tables(0).TableName = "DATOS"
                        primer_BOFA = True
                    End If

                    If contBOFA > 0 Then
                        'Hacemos un llamada al Proyecto Control para genrar los archivos de BOFA
                        If primer_BOFA AndAlso ds.Tables("DATOS").Rows.Count > 0 Then
                            ' cPath is the output root; the generator fills dsResumen and
                            ' dsDetalle, which the verification and registration below read.
                            ou.GeneraBOFA(cPath, ds, dsResumen, dsDetalle)
                        End If
                    Else
                        MessageBox.Show("No hay ningún documento seleccionado", "Atención", MessageBoxButtons.OK)
                    End If


                    'Aqui realizamos la carga de los archivos de BOFA
                    ve.Close()
                    ' primer_BOFA is True only when at least one row reached the DATOS table.
                    If primer_BOFA Then

                        vv.Show()

                        Dim ContRows As Long = 0
                        Dim sumimp As Double = 0
                        Dim nDoc As String = ""

                        If dsResumen.Tables(0).Rows.Count > 0 Then

                            ' DesCodifica totals every summary file in the dated folder: the root,
                            ' a backslash only when the root lacks one, then the destination
                            ' prefix and Fecha_p as yyyyMMdd.
                            DesCodifica(cPath & IIf(UCase(Mid(Trim(cPath), Len(Trim(cPath)), 1)) = "\", "", "\") & "BOFA" & Format(Fecha_p, "yyyyMMdd"), ContRows, sumimp, nDoc)

                            Dim cont2 As Integer = 0
                            ' The files carry the amount in hundredths, so 123456 becomes 1234.56.
                            sumimp = sumimp / 100
                            'Una suma entera no lleva punto: con el punto añadido se compara completa
                            Dim dec As Integer = (_bSumaImp.ToString & ".").IndexOf(".")
                            Dim dec1 As Integer = (sumimp.ToString & ".").IndexOf(".")
                            Dim NumInt As Double = Mid(_bSumaImp.ToString, 1, dec + 3)
                            Dim NumInt1 As Double = Mid(sumimp.ToString, 1, dec1 + 3)
                            ' Both differences must be zero: the exported row count equals the
                            ' documents declared in the files, and the truncated sums match.
                            Dim numimp As Int64 = _bCounter - ContRows
                            Dim ximp As Double = NumInt - NumInt1

                            If numimp = 0 And ximp = 0 Then

                                Dim cont As Integer = 0
                                Dim Rg As Long
                                Dim Detall As Integer = 0
                                Dim Registrados As Boolean = True

                                ' Each summary row is one file: register it first, then its
                                ' documents.
                                For cont2 = 0 To dsResumen.Tables(0).Rows.Count - 1

                                    ' Returns the new registration id, or 0 when the service call
                                    ' failed; InsArchivosC21 has already shown the error.
                                    Rg = InsArchivosC21(dsResumen.Tables(0).Rows(cont2).Item(2), dsResumen.Tables(0).Rows(cont2).Item(3), dsResumen.Tables(0).Rows(cont2).Item(4))
                                    If Rg = 0 Then
                                        'Un archivo sin registro no debe transmitirse: se borra y sus documentos siguen por generar
                                        Dim SinRegistro As String = cPath & IIf(UCase(Mid(Trim(cPath), Len(Trim(cPath)), 1)) = "\", "", "\") & "BOFA" & Format(Fecha_p, "yyyyMMdd") & "\" & Mid(dsResumen.Tables(0).Rows(cont2).Item(2), 1, Len(dsResumen.Tables(0).Rows(cont2).Item(2)) - 8)
                                        System.IO.File.Delete(SinRegistro & ".payload")
                                        System.IO.File.Delete(SinRegistro & ".c")
                                        Registrados = False
                                        ' Registrados stays False, so the success message is
                                        ' withheld, while the remaining files are still
                                        ' registered.
                                        Continue For
                                    End If

                                    ' Clearing the filter and then filtering by this file's REGID
                                    ' limits the view to the documents written into that file.
                                    dsDetalle.Tables(0).DefaultView.RowFilter = ""
                                    dsDetalle.Tables(0).DefaultView.RowFilter = "REGID = " & dsResumen.Tables(0).Rows(cont2).Item(0)

                                    For cont = 0 To dsDetalle.Tables(0).DefaultView.Count - 1
                                        ' Detail columns 2 to 6 are passed as sequence, cash id,
                                        ' bundle id, item id and amount, under the registration id
                                        ' just obtained.
                                        Call InsertaDetalleArchivosC21(Rg, dsDetalle.Tables(0).DefaultView.Item(cont).Item(2), dsDetalle.Tables(0).DefaultView.Item(cont).Item(3), dsDetalle.Tables(0).DefaultView.Item(cont).Item(4), dsDetalle.Tables(0).DefaultView.Item(cont).Item(5), dsDetalle.Tables(0).DefaultView.Item(cont).Item(6))
                                        ' The first seven characters of the sequence value. The
                                        ' grid builds SECUENCIA as LOTEID in seven digits followed
                                        ' by CONS in eight, so for that format this is the lot:
                                        ' 000123400000056 gives 1234 after the Integer conversion.
                                        Detall = Mid(dsDetalle.Tables(0).DefaultView.Item(cont).Item(2), 1, 7)
                                        ' Default state 13 is the one the POR TRANSMITIR filter
                                        ' queries, so generated lots leave the POR GENERAR view
                                        ' after the requery.
                                        ActualizaEdoDeLote(Detall)
                                    Next
                                Next

                                vv.Close()
                                If Registrados Then MessageBox.Show("La generación ha terminado con exito. Identificación de Symevex: " & nDoc, "Información", MessageBoxButtons.OK)
                            Else
                                ' On a mismatch, every file named in the summary is removed from
                                ' the dated folder together with its .c companion, and the
                                ' counters are reset so the user can generate again.
                                Dim ruta As String = cPath & IIf(UCase(Mid(Trim(cPath), Len(Trim(cPath)), 1)) = "\", "", "\") & "BOFA" & Format(Fecha_p, "yyyyMMdd") & "\"
                                Dim dicnomb As System.IO.DirectoryInfo
                                dicnomb = New System.IO.DirectoryInfo(ruta)
                                Dim x As Integer
                                For x = 0 To dsResumen.Tables(0).Rows.Count - 1
                                    ' GetFiles with the file name as the pattern returns that file
                                    ' when it exists and nothing otherwise.
                                    For Each NumSecu As System.IO.FileInfo In dicnomb.GetFiles(dsResumen.Tables(0).Rows(x).Item(2))
                                        If System.IO.File.Exists(ruta & Mid(NumSecu.Name, 1, Len(NumSecu.Name) - 8) & ".c") Then
                                            System.IO.File.Delete(ruta & Mid(NumSecu.Name, 1, Len(NumSecu.Name) - 8) & ".c")
                                        End If
                                        If System.IO.File.Exists(ruta & NumSecu.Name) Then
                                            System.IO.File.Delete(ruta & NumSecu.Name)
                                        End If
                                    Next
                                Next

                                _bCounter = 0
                                _bSumaImp = 0
                                vv.Close()
                                MsgBox("Las cifras no coinciden, genere nuevamente los archivos")

                            End If
                        End If
                    Else

                        MsgBox("No se Generaron los archivos")
                    End If

                End If
            ' Same flow as destination 1, using cPathW as the root and the generator's method for
            ' destination 2; the folder prefix and the companion deleted when registration fails
            ' (.CTRL) differ. On a mismatch the message comes before the deletion.
            Case 2 'Caso cuando quieran generar los documentos con destino WELLSFARGO

                Dim Resp As DialogResult = MessageBox.Show("Este proceso genera los archivos de salida para WELLS FARGO, ¿desea continuar?", "Guardar", MessageBoxButtons.YesNo)
                If Resp = Windows.Forms.DialogResult.Yes Then

                    ve.Show()

                    Dim plzsucWF As String = ""
                    Dim LoteWF As String = ""
                    Dim primer_WF As Boolean = False
                    Dim tb As DataTable = New DataTable()
                    Dim ds As DataSet = New DataSet()

                    Dim contWF As Integer = 0 'Contador de documentos destino WELLSFARGO


                    _wCounter = 0
                    _wSumaImp = 0


                    'Creamos la estructura del dataTable
                    tb = CrearTabla()

                    Dim i As Integer
                    ' Same selection and plaza-run rules as the first branch, matching this
                    ' branch's destination text.
                    For i = 0 To Me.txtTotalDocs.Text - 1

                        'Buscamos en el datagrid los seleccionados
                        'Si es seleccionado, exportamos registros
                        If DgridCW(i, 13) = True Then

                            ' Only checked rows whose DESTINO text equals this destination are
                            ' exported; contWF below still counts every checked row.
                            If UCase(DgridCW(i, 1).Trim()) = "WELLS FARGO" Then 'Generamos solo las remesas con destino WELLSFARGO
                                LoteWF = ""
                                If plzsucWF <> DgridCW(i, dtb.Columns.IndexOf("PLAZA")) Then
                                    LoteWF = "S"
                                End If
                                plzsucWF = DgridCW(i, dtb.Columns.IndexOf("PLAZA"))

                                Dim ContR As Long = CLng(DgridCW(i, dtb.Columns.IndexOf("NUM")))

                                'Hacemos un llamado a la funcion AddRowDatos
                                'Aqui se cargan todos los registros con destino "WELLSFARGO" que vienen en el DatGrid seleccionados
                                'Se cargan en el DataTable

                                AddRowDatos(tb, DgridCW(i, dtb.Columns.IndexOf("PLAZA")), DgridCW(i, dtb.Columns.IndexOf("CCOSTO")), DgridCW(i, dtb.Columns.IndexOf("DESC")), DgridCW(i, dtb.Columns.IndexOf("LOTE")), DgridCW(i, dtb.Columns.IndexOf("FOLIO")), DgridCW(i, dtb.Columns.IndexOf("FECHAP")), DgridCW(i, dtb.Columns.IndexOf("BANDA")), DgridCW(i, dtb.Columns.IndexOf("IMPORTE")), DgridCW(i, dtb.Columns.IndexOf("MONEDA")), DgridCW(i, dtb.Columns.IndexOf("CONS")), DgridCW(i, dtb.Columns.IndexOf("C1")), DgridCW(i, dtb.Columns.IndexOf("C2")), DgridCW(i, dtb.Columns.IndexOf("C3")), DgridCW(i, dtb.Columns.IndexOf("C4")), DgridCW(i, dtb.Columns.IndexOf("SISTEMA")), DgridCW(i, dtb.Columns.IndexOf("SECUENCIA")), DgridCW(i, dtb.Columns.IndexOf("CLIENTE")), LoteWF, ContR)

                                _wCounter = _wCounter + 1
                                _wSumaImp = _wSumaImp + DgridCW(i, dtb.Columns.IndexOf("IMPORTE"))

                            End If
                            contWF = contWF + 1
                        End If ' Fin del If


                    Next

                    'Poniendo el DataTable en un DataSet
                    If tb.Rows.Count > 0 Then
                        ds.Merge(tb)
                        ds.Tables(0).TableName = "DATOS"
                        primer_WF = True
                    End If

                    If contWF > 0 Then
                        'Hacemos un llamada al Proyecto Control para genrar los archivos de Wellsfargo sin Check61
                        If primer_WF AndAlso ds.Tables("DATOS").Rows.Count > 0 Then
                            ' Writes the destination 2 files under cPathW and fills dsResumen and
                            ' dsDetalle for the checks below.
                            ou.GeneraWCVIA_WithNo61(cPathW, ds, dsResumen, dsDetalle)
                        End If
                    Else
                        MessageBox.Show("No hay ningún documento seleccionado", "Atención", MessageBoxButtons.OK)
                    End If


                    'Aqui realizamos la carga de los archivos de WF
                    ve.Close()
                    If primer_WF Then

                        vv.Show()

                        Dim ContRows As Long = 0
                        Dim sumimp As Double = 0
                        Dim nDoc As String = ""

                        If dsResumen.Tables(0).Rows.Count > 0 Then

                            ' Totals every summary file in cPathW's dated folder, named with the
                            ' destination prefix and Fecha_p as yyyyMMdd.
                            DesCodifica(cPathW & IIf(UCase(Mid(Trim(cPathW), Len(Trim(cPathW)), 1)) = "\", "", "\") & "WELLSFARGO" & Format(Fecha_p, "yyyyMMdd"), ContRows, sumimp, nDoc)

                            Dim cont2 As Integer = 0
                            sumimp = sumimp / 100
                            'Una suma entera no lleva punto: con el punto añadido se compara completa
                            Dim dec As Integer = (_wSumaImp.ToString & ".").IndexOf(".")
                            Dim dec1 As Integer = (sumimp.ToString & ".").IndexOf(".")
                            Dim NumInt As Double = Mid(_wSumaImp.ToString, 1, dec + 3)
                            Dim NumInt1 As Double = Mid(sumimp.ToString, 1, dec1 + 3)
                            Dim numimp As Int64 = _wCounter - ContRows
                            Dim ximp As Double = NumInt - NumInt1

                            If numimp = 0 And ximp = 0 Then

                                Dim cont As Integer = 0
                                Dim Rg As Long
                                Dim Detall As Integer = 0
                                Dim Registrados As Boolean = True

                                For cont2 = 0 To dsResumen.Tables(0).Rows.Count - 1

                                    Rg = InsArchivosC21(dsResumen.Tables(0).Rows(cont2).Item(2), dsResumen.Tables(0).Rows(cont2).Item(3), dsResumen.Tables(0).Rows(cont2).Item(4))
                                    If Rg = 0 Then
                                        'Un archivo sin registro no debe transmitirse: se borra y sus documentos siguen por generar
                                        Dim SinRegistro As String = cPathW & IIf(UCase(Mid(Trim(cPathW), Len(Trim(cPathW)), 1)) = "\", "", "\") & "WELLSFARGO" & Format(Fecha_p, "yyyyMMdd") & "\" & Mid(dsResumen.Tables(0).Rows(cont2).Item(2), 1, Len(dsResumen.Tables(0).Rows(cont2).Item(2)) - 8)
                                        System.IO.File.Delete(SinRegistro & ".payload")
                                        System.IO.File.Delete(SinRegistro & ".CTRL")
                                        Registrados = False
                                        Continue For
                                    End If

                                    dsDetalle.Tables(0).DefaultView.RowFilter = ""
                                    dsDetalle.Tables(0).DefaultView.RowFilter = "REGID = " & dsResumen.Tables(0).Rows(cont2).Item(0)

                                    For cont = 0 To dsDetalle.Tables(0).DefaultView.Count - 1
                                        Call InsertaDetalleArchivosC21(Rg, dsDetalle.Tables(0).DefaultView.Item(cont).Item(2), dsDetalle.Tables(0).DefaultView.Item(cont).Item(3), dsDetalle.Tables(0).DefaultView.Item(cont).Item(4), dsDetalle.Tables(0).DefaultView.Item(cont).Item(5), dsDetalle.Tables(0).DefaultView.Item(cont).Item(6))
                                        Detall = Mid(dsDetalle.Tables(0).DefaultView.Item(cont).Item(2), 1, 7)
                                        ActualizaEdoDeLote(Detall)
                                    Next
                                Next

                                vv.Close()
                                If Registrados Then MessageBox.Show("La generación ha terminado con exito. ECE Institution Routing Number: " & nDoc, "Información", MessageBoxButtons.OK)

                            Else
                                ' The message appears first; then each summary file and its .c
                                ' companion are deleted and the counters reset.
                                MsgBox("Las cifras no coinciden, genere nuevamente los archivos")
                                Dim ruta As String = cPathW & IIf(UCase(Mid(Trim(cPathW), Len(Trim(cPathW)), 1)) = "\", "", "\") & "WELLSFARGO" & Format(Fecha_p, "yyyyMMdd") & "\"
                                Dim dicnomb As System.IO.DirectoryInfo
                                dicnomb = New System.IO.DirectoryInfo(ruta)
                                Dim x As Integer
                                For x = 0 To dsResumen.Tables(0).Rows.Count - 1
                                    For Each NumSecu As System.IO.FileInfo In dicnomb.GetFiles(dsResumen.Tables(0).Rows(x).Item(2))
                                        If System.IO.File.Exists(ruta & Mid(NumSecu.Name, 1, Len(NumSecu.Name) - 8) & ".c") Then
                                            System.IO.File.Delete(ruta & Mid(NumSecu.Name, 1, Len(NumSecu.Name) - 8) & ".c")
                                        End If
                                        If System.IO.File.Exists(ruta & NumSecu.Name) Then
                                            System.IO.File.Delete(ruta & NumSecu.Name)
                                        End If
                                    Next
                                Next

                                _wCounter = 0
                                _wSumaImp = 0
                                vv.Close()
                            End If
                        End If
                    Else
                        MsgBox("No se Generaron los archivos")

                    End If


                End If
        End Select

        ' Resets grid focus and selection, then requeries so rows that moved to state 13 drop out
        ' of a POR GENERAR view.
        Try
            DgridCW.Focus()
            DgridCW.Refresh()
            DgridCW.Select(0)
        Catch ex As Exception
        End Try

        destino.Enabled = False
        Consulta()
    End Sub

    ''' <summary>
    ''' Hands the dated output folder of the chosen destination to the matching transmission form,
    ''' then requeries. A No answer or an empty grid stops early; destinoc21 index 0 transmits
    ''' nothing but still requeries.
    ''' </summary>
    Private Sub btnTransmitir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransmitir.Click
        If MessageBox.Show("Esta a punto de iniciar el proceso de Transmisión, ¿desea continuar?", "Confrimación", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If

        If DgridCW.VisibleRowCount <= 0 Then
            MessageBox.Show("No hay datos a procesar.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If destinoc21.SelectedIndex = 1 Then
            Dim frmTransmite As New FTransmite(proxy, ticket, ProyectoId)
            frmTransmite.wsurl = WsUrl
            ' Same dated folder Button1_Click generated into; with Fecha_p unset it is today's
            ' folder, so files generated on an earlier day are not in this path.
            frmTransmite.PathICL = cPath & IIf(Mid(Trim(cPath), Len(Trim(cPath)), 1) = "\", "", "\") & "BOFA" & Format(Fecha_p, "yyyyMMdd")
            frmTransmite.PathCopyICL = iclPath
            frmTransmite.PathCopyC = conPath
            frmTransmite.TipoLote = inttare
            frmTransmite.Show()
            frmTransmite.Close()
            MessageBox.Show("Transmisión completada, para la impresión del Reporte ingrese al Log de Transmisiones", "Información", MessageBoxButtons.OK)
        ElseIf destinoc21.SelectedIndex = 2 Then
            ' Destination 2 goes by FTP, using the server, port and credentials read by
            ' LoadAtributes.
            Dim frmFtp As New FTPWachovia(proxy, ticket, ProyectoId)
            frmFtp.PathFiles = cPathW & IIf(Mid(Trim(cPathW), Len(Trim(cPathW)), 1) = "\", "", "\") & "WELLSFARGO" & Format(Fecha_p, "yyyyMMdd")
            frmFtp.TipoLoteW = inttare
            frmFtp.FtpServerIP = ftpW
            frmFtp.FtpPort = PuertoW
            frmFtp.FtpUserId = ftpUsr
            frmFtp.FtpPassword = ftpPass
            frmFtp.Show()
            frmFtp.Close()
        End If

        Try
            DgridCW.Focus()
            DgridCW.Refresh()
            DgridCW.Select(0)
        Catch ex As Exception
        End Try

        destino.Enabled = False
        Consulta()
    End Sub

    ''' <summary>
    ''' Saves the front and back images of the displayed document into the image folder of the
    ''' chosen destination, creating the folder when missing; no destination chosen only shows a
    ''' notice.
    ''' </summary>
    Private Sub destino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destino.Click
        Dim ruta As String
        Try
            DgridCW.Focus()
        Catch ex As Exception
        End Try

        ruta = ""
        Select Case destinoc21.SelectedIndex
            Case 0
                ruta = ""
            Case 1
                ruta = iPath
            Case 2
                ruta = iPathW
        End Select

        If Not String.IsNullOrEmpty(ruta) Then
            If MessageBox.Show("¿Desea guardar esta imágen en disco?", "Guardar", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                Try
                    If Not Directory.Exists(ruta) Then
                        Directory.CreateDirectory(ruta)
                    End If

                    If String.IsNullOrEmpty(ImageSigned) Then
                        MessageBox.Show("Seleccione una imagen.", "Aviso", MessageBoxButtons.OK)
                        Exit Sub
                    End If

                    ' Only the file name is kept for the local copy; the full ImageSigned service
                    ' path is what gets read.
                    Dim nombreImagen As String = System.IO.Path.GetFileName(ImageSigned)
                    ' ruta is joined directly to the name, so the configured folder must end with
                    ' a separator.
                    If GuardaArchivoByteArray(ruta, nombreImagen, ImageSigned) Then
                        MessageBox.Show("El anverso y reverso del documento se han guardado exitosamente." & vbCrLf & "En la ruta: [" & ruta & "]", "Información", MessageBoxButtons.OK)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al guardar las imágenes", "Error", MessageBoxButtons.OK)
                End Try
            End If
        Else
            MessageBox.Show("Seleccione el destino.", "Aviso", MessageBoxButtons.OK)
            destinoc21.Focus()
        End If
    End Sub

    ''' <summary>
    ''' After OK, every listed document is moved to destination 1 in the service and the grid is
    ''' requeried.
    ''' </summary>
    Private Sub btnBofa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBofa.Click
        If MessageBox.Show("Si continua con el proceso los documentos mostrados cambiarán su destino a: BOfA." & vbCrLf & "¿Desea continuar?", "Alerta", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3) = DialogResult.OK Then
            UpdateDestinos(1)
        End If
    End Sub

    ''' <summary>
    ''' After OK, every listed document is moved to destination 2 in the service and the grid is
    ''' requeried.
    ''' </summary>
    Private Sub btnWachovia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWachovia.Click
        If MessageBox.Show("Si continua con el proceso los documentos mostrados cambiarán su destino a: Wells Fargo." & vbCrLf & "¿Desea continuar?", "Alerta", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button3) = DialogResult.OK Then
            UpdateDestinos(2)
        End If
    End Sub

    ''' <summary>
    ''' Checks SEL on every visible row except those marked OTRO; hitbutton at 1 keeps the cell
    ''' writes from loading images.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            DgridCW.Focus()
        Catch ex As Exception
        End Try

        For i As Integer = 0 To DgridCW.VisibleRowCount - 1
            hitbutton = 1
            If CStr(DgridCW(i, 1)).Trim.ToUpper <> "OTRO" Then
                DgridCW(i, 13) = True
            End If
        Next
        hitbutton = 0
    End Sub

    ''' <summary>
    ''' Writes a CSV report of the grid rows to the chosen destination's report folder and opens it;
    ''' any error is shown with its full text.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            Dim ruta As String = ""
            Select Case destinoc21.SelectedIndex
                Case 0
                    ruta = ""
                Case 1
                    ruta = dPath
                Case 2
                    ruta = dPathW
            End Select

            If Trim(ruta) <> "" Then
                Dim minuto, segundo As String
                Try
                    DgridCW.Focus()
                    DgridCW.Select(0)
                Catch ex As Exception
                End Try

                ' Reselects the current row, then Consulta reloads the rows so the report reflects
                ' the service's current data.
                DgridCW.Select(DgridCW.CurrentCell.RowNumber)
                Consulta()

                If Not Directory.Exists(ruta) Then
                    Directory.CreateDirectory(ruta)
                End If

                minuto = Now.Minute.ToString
                segundo = Now.Second.ToString

                ' Name: CSVcliente, rcount, the year, two-digit month and day, then the minute and
                ' second without padding; rcount 0 at minute 5 and second 7 gives CSVcliente0 plus
                ' the date plus 57.csv.
                Genera_reporte(ruta & "CSVcliente" & rcount & Now.Year & Format(Now.Month, "00") & Format(Now.Day, "00") & minuto & segundo & ".csv")
                ' RunExe starts the CSV as a file name, so the shell opens it with its associated
                ' program; launch failures are ignored.
                RunExe(ruta & "CSVcliente" & rcount & Now.Year & Format(Now.Month, "00") & Format(Now.Day, "00") & minuto & segundo & ".csv", "")
                rcount += 1
            Else
                MessageBox.Show("Para generar el reporte debe seleccionar el destino", "Aviso", MessageBoxButtons.OK)
                destinoc21.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.ToString, "Error", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' CatDestinoC21 index 0 pairs with destinoc21 index 1 and Sistema 0, index 1 with destinoc21 2
    ''' and Sistema 1, and index 2 (both destinations) leaves the others alone. A ComboBox raises
    ''' SelectedIndexChanged only when the index actually changes, so these three handlers settle
    ''' after one round.
    ''' </summary>
    Private Sub CatDestinoC21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CatDestinoC21.SelectedIndexChanged
        If CatDestinoC21.SelectedIndex = 0 Then
            destinoc21.SelectedIndex = 1
            Sistema.SelectedIndex = 0
        ElseIf CatDestinoC21.SelectedIndex = 1 Then
            destinoc21.SelectedIndex = 2
            Sistema.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the pairing above from the destination side; index 0 changes nothing.
    ''' </summary>
    Private Sub destinoc21_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles destinoc21.SelectedIndexChanged
        If destinoc21.SelectedIndex = 1 Then
            CatDestinoC21.SelectedIndex = 0
            Sistema.SelectedIndex = 0
        ElseIf destinoc21.SelectedIndex = 2 Then
            CatDestinoC21.SelectedIndex = 1
            Sistema.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Sistema index 0 and 1 map to CatDestinoC21 0 and 1, which in turn set destinoc21.
    ''' </summary>
    Private Sub Sistema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sistema.SelectedIndexChanged
        If Sistema.SelectedIndex = 0 Then
            CatDestinoC21.SelectedIndex = 0
        ElseIf Sistema.SelectedIndex = 1 Then
            CatDestinoC21.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Each double-click flips the picture between the front and back image of the current
    ''' document.
    ''' </summary>
    Private Sub Picture_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Picture.DoubleClick
        DisplayImageBack()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For i As Integer = 0 To txtTotalDocs.Text - 1
            hitbutton = 1
            If DgridCW(i, 13) <> 3 Then
                DgridCW(i, 0) = True
            End If
        Next
        hitbutton = 0
    End Sub

    Private Sub txtTotalDocs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DgridCW.Focus()
    End Sub

    ''' <summary>
    ''' A click reloads the image even when the current cell did not change, so CurrentCellChanged
    ''' alone would not.
    ''' </summary>
    Private Sub DgridCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DgridCW.Click
        ChangeImageByRow()
    End Sub

    ''' <summary>
    ''' Registers one generated file and returns its id. On any exception the message is shown and
    ''' the function returns its default 0, which Button1_Click treats as an unregistered file.
    ''' </summary>
    Public Function InsArchivosC21(ByVal nombre As String, ByVal bancoid As Integer, ByVal tamano As Integer) As Long
        Try
            InsArchivosC21 = proxy.InsArchivosC21(ticket, ProyectoId, nombre, bancoid, tamano)
        Catch ex As Exception
            MessageBox.Show("Error al registrar el archivo " & nombre & ": " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' No handler here, so a service failure propagates to the Load handler.
    ''' </summary>
    Public Function GetSucursales() As DataSet
        GetSucursales = proxy.GetSucursales(ticket, ProyectoId)
    End Function

    ''' <summary>
    ''' Sets a lot's state; the default 13 is the state the POR TRANSMITIR filter queries.
    ''' </summary>
    Public Function ActualizaEdoDeLote(ByVal numLote As Integer, Optional ByVal edoLote As Integer = 13) As Object
        ActualizaEdoDeLote = CLng(proxy.ModificaEstadoXLotePadreRemesa(ticket, ProyectoId, numLote, edoLote))
    End Function

    ''' <summary>
    ''' Stores one document of a registered file; the amount is converted to Decimal for the
    ''' service.
    ''' </summary>
    Public Function InsertaDetalleArchivosC21(ByVal regid As Long, ByVal secuencia As String, ByVal cashid As Integer, ByVal Bundleid As Integer, ByVal itemid As Integer, ByVal imp As Double) As Long

        InsertaDetalleArchivosC21 = proxy.InsArchTranC21_Detalle(ticket, ProyectoId, regid, secuencia, cashid, Bundleid, itemid, CDec(imp))

    End Function

    ''' <summary>
    ''' Query for states 13 and 14; VistaCheck21 passes status 0 with state 13 and 1 with state 14.
    ''' CInt throws when tarea is not numeric.
    ''' </summary>
    Public Overloads Function GetFilesRemesasT(ByVal tarea As String, ByVal plazasuc As Integer, ByVal moneda As Integer, ByVal fechad As Date, ByVal fechah As Date, ByVal lotenum As Integer, ByVal estadolote As Integer, ByVal sist As Integer, ByVal status As Integer, ByVal DestinoID As Integer) As DataSet
        GetFilesRemesasT = proxy.Get_RemesasXStatus(ticket, ProyectoId, CInt(tarea), plazasuc, moneda, fechad, fechah, lotenum, estadolote, sist, status, DestinoID)
    End Function
    ''' <summary>
    ''' Query used for state 6 (POR GENERAR) and by the requery in Row_Deleting.
    ''' </summary>
    Public Overloads Function GetFilesRemesas(ByVal tarea As String, ByVal plazasuc As Integer, ByVal moneda As Integer, ByVal fechad As Date, ByVal fechah As Date, ByVal lotenum As Integer, ByVal estadolote As Integer, ByVal sist As Integer, ByVal DestinoID As Integer) As DataSet

        GetFilesRemesas = proxy.GetDocSucGenRem(ticket, ProyectoId, CInt(tarea), plazasuc, moneda, fechad, fechah, lotenum, estadolote, sist, DestinoID)

    End Function
    ''' <summary>
    ''' Returns the first column of the first row of the branch info, or 0 when the service returns
    ''' no DataSet, no table or no row.
    ''' </summary>
    Private Function GetPlazaSucId(ByVal pzasuc As String) As Int32
        'Aquí me traigo el Id de la plaza sucursal seleccionada
        Dim intRet As Int32 = 0
        Dim ds As DataSet = proxy.GetInfoSucursal(ticket, ProyectoId, pzasuc)
        If Not ds Is Nothing AndAlso Not ds.Tables.Count = 0 AndAlso Not ds.Tables(0).Rows.Count = 0 Then
            intRet = CInt(ds.Tables(0).Rows(0)(0))
        End If

        Return intRet
    End Function

    ''' <summary>
    ''' Scans every currency row; if several share the id the last one wins, and no match returns an
    ''' empty string.
    ''' </summary>
    Private Function GetMoneda(ByVal monedaid As Int32) As String
        Dim strRet As String = ""
        Dim ds As DataSet = proxy.GetMonedas(ticket, ProyectoId)
        If Not ds Is Nothing AndAlso Not ds.Tables.Count = 0 Then

            For Each row As DataRow In ds.Tables(0).Rows
                If monedaid = row(0) Then
                    strRet = CStr(row(1))
                End If
            Next

        End If

        Return strRet
    End Function

    Private Function getTipoDocDesc(ByVal tipodoc As Int32) As DataSet
        getTipoDocDesc = proxy.getTipoDocDesc(ticket, ProyectoId, tipodoc)
    End Function

    Private Function busca_moneda(ByVal monedaid As Integer) As DataSet
        Return proxy.FindMoneda(ticket, ProyectoId, monedaid)
    End Function
    ''' <summary>
    ''' Resets styles, picture, table, count and buttons, then queries again with the current filter
    ''' controls; VistaCheck21 and BuildDataRes re-enable whatever the resulting state allows.
    ''' </summary>
    Private Sub Consulta()
        ' Styles are cleared first because BuildDataRes adds a new style for the rebuilt table.
        CGrid.ClearTableStyles(DgridCW)
        Picture.Image = _originalbitmap
        ClearData()
        txtTotalDocs.Text = "0"
        Button4.Enabled = False
        Button1.Enabled = False
        Button2.Enabled = False
        Picture.Enabled = False
        DgridCW.Enabled = True
        Button4.Enabled = False
        VistaCheck21(Fdesde.Value, Fhasta.Value, sucursales.Text, Sistema.Text, Filtro.Text)

    End Sub
    ''' <summary>
    ''' Starts param as a program or document in a maximized window with fullpath as its arguments;
    ''' any start failure is swallowed.
    ''' </summary>
    Private Sub RunExe(ByVal param As String, ByVal fullpath As String)
        Try
            Dim p As New System.Diagnostics.Process
            p.StartInfo.WindowStyle = ProcessWindowStyle.Maximized
            p.EnableRaisingEvents = False 'when exited does not trigger even
            p.StartInfo.FileName = param 'name of application
            p.StartInfo.Arguments = fullpath
            p.Start()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Turns the filter controls into query parameters, fetches the documents for the chosen state,
    ''' rebuilds the grid and enables the buttons that state allows.
    ''' </summary>
    Private Sub VistaCheck21(ByVal Fdesde As Date, ByVal Fhasta As Date, ByVal sucursal As String, ByVal sistema As String, ByVal Filtro As String)

        TipoLote = tipoloteEnum.Remesas

        ' TODAS becomes plaza 0; otherwise the plaza is the first seven characters of the entry
        ' built in the Load handler.
        If sucursal.Trim.ToUpper = "TODAS" Then
            PlzSuc = "0"
        Else
            PlzSuc = Mid(sucursal, 1, 7)
        End If

        ' Only the one system text compared here gives 1; any other text gives 2.
        If sistema.Trim.ToUpper = "TANDEM" Then
            sist = 1
        Else
            sist = 2
        End If


        ' The plaza code is resolved to its numeric id, which is 0 when the service finds nothing,
        ' then stored as text and converted back to Integer for the queries.
        PlzSucID = GetPlazaSucId(PlzSuc)
        If PlzSucID.Trim.ToUpper = "TODAS" Then
            PlzSucID = "0"
        End If

        ' Dates pass through ToShortDateString and back into Date parameters, so both conversions
        ' use the current culture and the time of day is dropped.
        Fecha_D = Fdesde.ToShortDateString
        Fecha_H = Fhasta.ToShortDateString

        ' CatDestinoC21 index 2 sends destination 0, meaning both destinations.
        Select Case CatDestinoC21.SelectedIndex
            Case 0 'Muestra los registros que van destino BOFA
                DestinoSel = 1
            Case 1 'Muestra los registros que van destino WF / Wachovia
                DestinoSel = 2
            Case 2 'Muestra los registros que tienen destino BOFA y WF / Wachovia
                DestinoSel = 0
        End Select

        ' An empty filter shows a message and leaves the grid as Consulta cleared it; an
        ' unrecognised filter text runs no query, so _dtt and filEdoLote keep their previous
        ' values.
        If Filtro.Trim.ToUpper = "" Then
            MessageBox.Show("Seleccionar Filtro de busqueda", "Alerta", MessageBoxButtons.OK)
            Exit Sub

        ElseIf Filtro.Trim.ToUpper = "POR GENERAR" Then

            filEdoLote = 6
            _dtt = GetFilesRemesas(inttare, PlzSucID, 0, Fecha_D, Fecha_H, 0, filEdoLote, sist, DestinoSel)

        ElseIf Filtro.Trim.ToUpper = "POR TRANSMITIR" Then

            filEdoLote = 13
            _dtt = GetFilesRemesasT(inttare, PlzSucID, 0, Fecha_D, Fecha_H, 0, filEdoLote, sist, 0, DestinoSel)

        ElseIf Filtro.Trim.ToUpper = "TRANSMITIDO" Then

            filEdoLote = 14
            _dtt = GetFilesRemesasT(inttare, PlzSucID, 0, Fecha_D, Fecha_H, 0, filEdoLote, sist, 1, DestinoSel)

        End If


        ' Rebuilds the grid from the query result; with no rows only transmission is disabled and
        ' the grid stays empty.
        BuildDataRes(_dtt)
        DgridCW.ParentRowsVisible = False

        ' These checks must follow BuildDataRes, which enables Button1 and Button4 and disables
        ' btnTransmitir whenever rows exist; state 13 then turns generation off and transmission
        ' on, and state 14 turns both off.
        If filEdoLote = 6 Then
            Button1.Enabled = True
            btnTransmitir.Enabled = False
            destinoc21.Enabled = True
            btnBofa.Enabled = True
            btnWachovia.Enabled = True
        End If

        If filEdoLote = 13 Then
            Button1.Enabled = False
            destinoc21.Enabled = False
            btnBofa.Enabled = False
            btnWachovia.Enabled = False
            Button4.Enabled = False
            btnTransmitir.Enabled = True

        End If

        If filEdoLote = 14 Then
            destinoc21.Enabled = False
            Button1.Enabled = False
            btnTransmitir.Enabled = False
            btnBofa.Enabled = False
            Button4.Enabled = False
            btnWachovia.Enabled = False


        End If

    End Sub

    ''' <summary>
    ''' Writes two files into Imgpath: the image named by ImgName, then its other side, found by
    ''' swapping A and R in the name. Each pass reads through ReadFile (service download plus
    ''' decryption), deletes an old copy and creates the file anew. For 00056A.tif, that file is
    ''' written, the names become 00056R.tif and that is written, and the second swap turns them
    ''' back. Returns True after both writes and False on any exception, possibly after the first
    ''' file was already written.
    ''' </summary>
    Public Function GuardaArchivoByteArray(ByRef Imgpath As String, ByRef Imgfullname As String, ByRef ImgName As String) As Boolean

        Dim by() As Byte
        Try

            Dim ix As Integer = 0

            Do
                ' ReadFile returns Nothing after a failed read; Write then throws and the function
                ' returns False.
                by = ReadFile(ImgName)
                If File.Exists(Imgpath & Imgfullname) Then
                    File.Delete(Imgpath & Imgfullname)
                End If

                Dim fs As New FileStream(Imgpath & Imgfullname, FileMode.CreateNew, FileAccess.Write)
                Try
                    ' The encoding affects only string writes; the byte array is written
                    ' unchanged.
                    Dim bw As BinaryWriter = New BinaryWriter(fs, System.Text.Encoding.UTF8)
                    bw.Write(by)
                    bw.Flush()
                    bw.Close()
                Finally
                    fs.Close()
                End Try
                fs = Nothing

                ' CompareMethod.Text makes this test case-insensitive; it decides whether the next
                ' pass swaps A to R or R to A.
                If InStr(Imgfullname, "A", CompareMethod.Text) > 0 Then
                    Dim ImgNewNamer As String = Imgfullname.Replace("A", "R")
                    ' ImgName is ByRef and destino_Click passes the ImageSigned property, which VB
                    ' writes back after the call, so ImageSigned ends on the side reached by the
                    ' final swap.
                    ImgName = ImgName.Replace(Imgfullname, ImgNewNamer)
                    Imgfullname = ImgNewNamer
                Else
                    Dim ImgNewNameA As String = Imgfullname.Replace("R", "A")
                    ImgName = ImgName.Replace(Imgfullname, ImgNewNameA)
                    Imgfullname = ImgNewNameA

                End If

                ix += 1
            Loop While ix <= 1

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one CSV line per grid row, up to the count in txtTotalDocs, in the column order of
    ''' the header line.
    ''' </summary>
    Public Sub Genera_reporte(ByVal Arch As String)

        Dim sw As StreamWriter

        If File.Exists(Arch) = True Then
            File.Delete(Arch)
        End If

        ' The culture stays set on the UI thread after this call, so later number formatting in
        ' this control, including the sum comparison in Button1_Click, uses es-MX separators.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-MX")

        If File.Exists(Arch) = False Then
            ' Creates an empty file that the append stream below then opens.
            Dim F As FileStream = File.Create(Arch)
            F.Dispose()
            F.Close()
        End If

        Dim FA As New FileStream(Arch, FileMode.Append, FileAccess.Write)
        ' Encoding.Default is the system's ANSI code page on the .NET Framework, so the accented
        ' header text is written in that code page.
        sw = New StreamWriter(FA, System.Text.Encoding.Default)
        Try

            sw.WriteLine("Moneda,Sistema,Destino,Producto,Centro de Costos,Descripción,Importe,Plaza/Suc,Lote,Folio,Fecha,Banda,Secuecia,Cliente,Tipo de Documento,T7")

            Dim i As Integer
            For i = 0 To CInt(txtTotalDocs.Text) - 1
                ' IMPORTE arrives with two decimals: commas and the point are removed and the
                ' number is divided by 100, so "1,234.56" becomes 1234.56. DESC loses its commas
                ' to keep the columns aligned. PLAZA becomes six digits after an apostrophe,
                ' SECUENCIA gets the same apostrophe, and FECHAP yyyyMMdd is split into
                ' yyyy/MM/dd.
                sw.WriteLine(DgridCW(i, dtb.Columns.IndexOf("MONEDA")) & "," & DgridCW(i, dtb.Columns.IndexOf("SISTEMA")) & "," & DgridCW(i, dtb.Columns.IndexOf("DESTINO")) & "," & DgridCW(i, dtb.Columns.IndexOf("PRODUCTO")) & "," & DgridCW(i, dtb.Columns.IndexOf("CCOSTO")) & "," & CStr(DgridCW(i, dtb.Columns.IndexOf("DESC"))).Replace(",", "") & "," & ((CStr(DgridCW(i, dtb.Columns.IndexOf("IMPORTE"))).Replace(",", "")).Trim.Replace(".", "").Trim) / 100 & "," & "'"c & Format(CInt(DgridCW(i, dtb.Columns.IndexOf("PLAZA"))), "000000") & "," & DgridCW(i, dtb.Columns.IndexOf("LOTE")) & "," & DgridCW(i, dtb.Columns.IndexOf("FOLIO")) & "," & Mid(DgridCW(i, dtb.Columns.IndexOf("FECHAP")), 1, 4) & "/" & Mid(DgridCW(i, dtb.Columns.IndexOf("FECHAP")), 5, 2) & "/" & Mid(DgridCW(i, dtb.Columns.IndexOf("FECHAP")), 7, 2) & "," & DgridCW(i, dtb.Columns.IndexOf("BANDA")) & "," & "'"c & DgridCW(i, dtb.Columns.IndexOf("SECUENCIA")) & "," & DgridCW(i, dtb.Columns.IndexOf("CLIENTE")) & "," & DgridCW(i, dtb.Columns.IndexOf("DOCTYPE")) & "," & DgridCW(i, dtb.Columns.IndexOf("T7")))
            Next
            sw.Flush()
            sw.Close()
            FA.Close()
            MessageBox.Show("El reporte se ha generado exitosamente", "Información", MessageBoxButtons.OK)

        Catch ex As Exception
            ' On error the partly written file stays on disk.
            MessageBox.Show("Error al generar el reporte", "Error", MessageBoxButtons.OK)
        Finally
            sw.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Reads every file named in dsResumen from strPath and walks its records to total the
    ''' documents and the amount they declare. Records are read as a 4-byte prefix, then a body
    ''' whose size depends on the previous record; text bodies are converted from code page 37
    ''' (EBCDIC) to UTF-8 and dispatched on their first two characters. lngNoDocs and dblImpTot
    ''' accumulate across all files, and strCliID is set only once.
    ''' </summary>
    Private Sub DesCodifica(ByVal strPath As String, ByRef lngNoDocs As Long, ByRef dblImpTot As Double, ByRef strCliID As String)
        Dim encUTF8 As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim encEbcDic As System.Text.Encoding = System.Text.Encoding.GetEncoding(37)
        Dim intSigByte As Integer = 0
        ' byt starts at 4 bytes, the prefix read before each record body.
        Dim byt(3) As Byte
        Dim bolAddDC As Boolean = False
        Dim bolNewLine As Boolean = True
        Dim strRec As String = ""
        Dim Fs As FileStream
        Dim bDato() As Byte
        Dim indice As Integer = 0
        ' Adds a trailing backslash when strPath lacks one, so the file names can be appended
        ' directly.
        strPath = strPath & IIf(Mid(Trim(strPath), Len(Trim(strPath)), 1) = "\", "", "\")
        For indice = 0 To dsResumen.Tables(0).Rows.Count - 1
            Fs = File.OpenRead(strPath & dsResumen.Tables(0).Rows(indice).Item(2))
            Try
                While Fs.Read(byt, 0, byt.Length) > 0
                    ' After a prefix the body buffer is sized: New Byte(79) holds 80 bytes, or
                    ' intSigByte+1 bytes when a previous record asked for a longer body (117 after
                    ' a 50 record).
                    If bolNewLine = True Then
                        If intSigByte = 0 Then
                            byt = New Byte(79) {}
                        Else
                            byt = New Byte(intSigByte) {}
                        End If
                        bolNewLine = False
                    Else
                        ' Blocks announced by a 52 record are raw bytes and are kept as they are;
                        ' every other body is converted from EBCDIC first.
                        If bolAddDC = False Then
                            bDato = System.Text.Encoding.Convert(encEbcDic, encUTF8, byt)
                        Else
                            bDato = byt
                        End If
                        ' The first two characters of the converted body select the record
                        ' handling below.
                        strRec = Mid(encUTF8.GetString(bDato), 1, 2)
                        Select Case Trim(strRec)
                            ' These record types go back to reading a 4-byte prefix followed by a
                            ' default-sized body.
                            Case "01", "10", "20", "25", "70", "90", "99"
                                byt = New Byte(3) {}
                                bolNewLine = True
                                bolAddDC = False
                                Dim strDat As String = ""
                                ' Only the first 10 record seen sets strCliID: characters 14 to 22
                                ' as a number, 0 when blank.
                                If (Trim(strRec) = "10") And strCliID = "" Then
                                    strDat = encUTF8.GetString(bDato)
                                    strCliID = IIf(Trim(Mid(strDat, 14, 9)) = "", 0, CLng(Trim(Mid(strDat, 14, 9))))
                                End If

                                ' Every 99 record adds its count (characters 17 to 24) and its
                                ' amount (characters 25 to 40, in the hundredths that
                                ' Button1_Click divides by 100); blank fields add 0.
                                If Trim(strRec) = "99" Then '2do ciclo
                                    strDat = encUTF8.GetString(bDato)
                                    lngNoDocs += IIf(Trim(Mid(strDat, 17, 8)) = "", 0, CLng(Trim(Mid(strDat, 17, 8))))
                                    dblImpTot += IIf(Trim(Mid(strDat, 25, 16)) = "", 0, CLng(Trim(Mid(strDat, 25, 16))))
                                End If
                            ' The body after the next prefix is 117 bytes.
                            Case "50"
                                bolNewLine = True
                                byt = New Byte(3) {}
                                intSigByte = 116
                                bolAddDC = False
                            ' The next block is read at once without a prefix and sized by the
                            ' seven characters at position 111: 0001500 allocates New Byte(1499),
                            ' which is 1500 bytes, and bolAddDC keeps it from being converted.
                            Case "52"
                                bolNewLine = False
                                byt = New Byte(CLng(Mid(encUTF8.GetString(bDato), 111, 7).Trim) - 1) {}
                                bolAddDC = True
                            ' Any other type returns to prefix mode and resets the body size to
                            ' the default.
                            Case Else
                                byt = New Byte(3) {}
                                bolNewLine = True
                                bolAddDC = False
                                intSigByte = 0
                        End Select
                    End If
                End While
            Finally
                Fs.Close()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Asks the service to resolve the relative image name under PathImage, with FECHAP as the
    ''' default name. An empty answer puts back the placeholder, and the empty ImageSigned then
    ''' makes DisplayImage draw nothing.
    ''' </summary>
    Public Overloads Function GetImagePath(ByVal imagePath As String) As String
        Dim strRet As String

        strRet = proxy.RutaImagenRemesaURLCheck21(ticket, _proyectoId, PathImage, imagePath, _strdefaultnameRangerImage)

        If [String].IsNullOrEmpty(strRet) Then
            'aquí manejamos si no encontramos el instrumento en la ruta establecida
            Picture.Image = _originalbitmap
        End If
        Return strRet
    End Function

    ''' <summary>
    ''' Loads the key pair and public key of the plaza in _plzsuc and skips the call when _plzsuc is
    ''' empty. The public key must be current before an image is read, because QuitCif derives its
    ''' key from it. On failure a message is shown and the previous keys remain.
    ''' </summary>
    Private Sub getKeys()

        Try
            If Not [String].IsNullOrEmpty(_plzsuc) Then

                Using ds As DataSet = proxy.GetKeysPlazaSucursal(ticket, _proyectoId, _plzsuc)
                    ' Both values come from the first row; an empty result raises an error that
                    ' ends in the message below.
                    _keypair = ds.Tables(0).Rows(0)("KEYPAIR")
                    _keypublic = ds.Tables(0).Rows(0)("PUBICKEY")
                End Using
            End If


        Catch ex As Exception
            MessageBox.Show("Error al recuperar el par de llaves, recargue el control, si el problema continúa reportelo al personal de soporte", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Downloads the encrypted bytes for FilePath and decrypts them with QuitCif; on any failure it
    ''' shows the error and returns Nothing, which GetImage turns into the placeholder.
    ''' </summary>
    Private Function ReadFile(ByVal FilePath As String) As Byte()
        Dim abytGenerics() As Byte

        Try
            Dim wsByte() As Byte
            wsByte = proxy.ContestaImagenRemesaURLCheck21(ticket, _proyectoId, FilePath)
            abytGenerics = QuitCif(wsByte)
        Catch ex As Exception
            MessageBox.Show("Error al leer la imagen: " & ex.ToString, "Error IMGIDCS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return abytGenerics
    End Function

    ''' <summary>
    ''' Decodes the bytes into a Bitmap; any failure, Nothing input included, returns a new copy of
    ''' the placeholder, so a failed read shows the placeholder instead of failing.
    ''' </summary>
    Private Function GetImage(ByVal abyt() As Byte) As Bitmap
        Dim bmpRet As Bitmap

        Try
            bmpRet = New Bitmap(New MemoryStream(abyt))
        Catch ex As Exception
            bmpRet = New Bitmap(_originalbitmap)
        End Try

        Return bmpRet
    End Function

    ''' <summary>
    ''' Must run before any document image replaces the picture; otherwise the placeholder would be
    ''' a document image.
    ''' </summary>
    Private Sub SaveOriginalBitmap()
        _originalbitmap = CType(Picture.Image, Bitmap)
    End Sub

    Private Sub DisplayImage(ByVal imgbytearray() As Byte)
        Try
            Dim image As Bitmap = GetImage(imgbytearray)

            Picture.Image = image
        Catch ex As Exception
            Throw New Exception("No se puede visualizar la imagen : " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the image named by ImageSigned; an empty name draws nothing and leaves the current
    ''' picture.
    ''' </summary>
    Private Sub DisplayImage()

        If ImageSigned <> "" Then

            Dim CurrentImagePath As String = ImageSigned
            Try
                If CurrentImagePath <> "" Then

                    Dim img As Bitmap = GetImage(ReadFile(CurrentImagePath))
                    Picture.Image = img
                End If
            Catch ex As Exception
                MessageBox.Show("Error al leer la imagen: " & ex.ToString, "Error IMGIDCS 555", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else
            'no image in database

        End If
    End Sub

    ''' <summary>
    ''' Flips between the two sides of the current document. ImageSigned is updated each time, so
    ''' successive double-clicks alternate.
    ''' </summary>
    Private Sub DisplayImageBack()
        Dim CurrentImagePathA As String
        Dim ImagNameA As String

        If ImageSigned <> "" Then
            CurrentImagePathA = ImageSigned
            ImagNameA = System.IO.Path.GetFileName(CurrentImagePathA)

            Try
                If CurrentImagePathA <> "" Then
                    Dim img As Bitmap
                    ' Every A in the file name becomes R, otherwise every R becomes A: ...00056A
                    ' becomes ...00056R and back; only the file-name part of the path is replaced.
                    If ImagNameA.LastIndexOf("A") > -1 Then

                        Dim ImgNewNameR As String = ImagNameA.Replace("A", "R")

                        Me.ImageSigned = CurrentImagePathA.Replace(ImagNameA, ImgNewNameR)
                        img = GetImage(ReadFile(ImageSigned))
                    Else

                        Dim ImgNewNameA As String = ImagNameA.Replace("R", "A")

                        Me.ImageSigned = CurrentImagePathA.Replace(ImagNameA, ImgNewNameA)
                        img = GetImage(ReadFile(ImageSigned))
                    End If
                    Picture.Image = img
                End If
            Catch ex As Exception
                MessageBox.Show("Error al leer la imagen: " & ex.ToString, "Error IMGIDCS 555", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Else
            'no image in database

        End If
    End Sub

    Private Sub DisplayImage(ByVal ImageName As String)

        Try

            Dim img As Bitmap = GetImage(ReadFile(ImageName))
            Picture.Image = img
        Catch ex As Exception
            MessageBox.Show("Error al leer la imagen: " & ex.ToString, "Error IMGIDCS 555", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Decrypts image bytes with the AES helper, taking key material from _keypublic's RSAKeyValue
    ''' XML. Any failure is rethrown with the helper's message, including an empty or unparsable
    ''' _keypublic.
    ''' </summary>
    Private Overloads Function QuitCif(ByVal ImageArrayByte() As Byte) As Byte()
        Dim encarray() As Byte
        Dim key As String = String.Empty
        Dim Iv As String = String.Empty
        Dim msg As String = String.Empty

        Try
            Dim x As New XmlDocument()
            x.XmlResolver = Nothing
            x.LoadXml(_keypublic)
            ' The IV string is the first 32 characters of the Modulus text and the key string its
            ' first 16, so both change whenever getKeys loads another plaza.
            Iv = x.SelectSingleNode("RSAKeyValue/Modulus").InnerText.Substring(0, 32)
            key = x.SelectSingleNode("RSAKeyValue/Modulus").InnerText.Substring(0, 16)
            Dim aes As New DigiPro.Criptografia.AES()
            encarray = aes.Decrypt(ImageArrayByte, Iv, key, msg)
        Catch ex As Exception
            Throw New Exception("Error al Descifrar la imagen : " & msg)
        End Try
        Return encarray
    End Function

    'Crear reporte
    Private Function BuildTable() As DataTable
        ' Grid table for the Remesas lot type; any other TipoLote gives a table with no columns.
        ' DESTINO at index 1 and SEL at 13 are read by number elsewhere, and BuildDataRes supplies
        ' values in exactly this order.
        Dim dt As New DataTable("dt")
        Select Case TipoLote

            Case tipoloteEnum.Remesas

                dt.Columns.Add("NUM")
                dt.Columns.Add("DESTINO")
                dt.Columns.Add("IMPORTE")
                dt.Columns.Add("PRODUCTO")
                dt.Columns.Add("DESC")
                dt.Columns.Add("MONEDA")
                dt.Columns.Add("FECHAP")
                dt.Columns.Add("CLIENTE")
                dt.Columns.Add("SECUENCIA")
                dt.Columns.Add("LOTE")
                dt.Columns.Add("BANDA")
                dt.Columns.Add("FOLIO")
                dt.Columns.Add("PLAZA")
                dt.Columns.Add("SEL")
                dt.Columns.Add("SISTEMA")
                dt.Columns.Add("CCOSTO")
                dt.Columns.Add("CONS")
                dt.Columns.Add("C1")
                dt.Columns.Add("C2")
                dt.Columns.Add("C3")
                dt.Columns.Add("C4")
                dt.Columns.Add("MIRC")
                dt.Columns.Add("DOCTYPE")
                dt.Columns.Add("T7")

        End Select

        Return dt
    End Function

    ''' <summary>
    ''' Clear removes the rows and Reset also drops the columns, leaving dtb empty until
    ''' BuildDataRes assigns a new table.
    ''' </summary>
    Private Sub ClearData()
        dtb.Clear()
        dtb.Reset()
    End Sub
    ''' <summary>
    ''' Turns the service rows into grid rows. For each row it resolves the destination text, the
    ''' currency description and the document type description, and builds the sequence and band
    ''' fields. It then installs the column styles and change handlers. With no rows it only
    ''' disables transmission and returns.
    ''' </summary>
    Private Sub BuildDataRes(ByVal dt As DataSet)
        Dim i As Integer
        Dim totalImporte As Double = 0
        Dim Moneda As String
        Dim MIRC As String
        Dim Destino As String
        Dim Folio As String
        Dim DescDocumento As String

        txtImporteTotal.Text = 0
        If Not dt Is Nothing AndAlso dt.Tables.Count > 0 Then
            If dt.Tables(0).Rows.Count > 0 Then
                Picture.Enabled = True
                DgridCW.Enabled = True
                Me.destino.Enabled = True
                Button4.Enabled = True
                Button1.Enabled = True
                Button2.Enabled = True
                btnTransmitir.Enabled = False
            Else
                btnTransmitir.Enabled = False
                Exit Sub

            End If

            For i = 0 To dt.Tables(0).Rows.Count - 1
                ' IMPORTEREMESA must be numeric in every row.
                totalImporte = totalImporte + dt.Tables(0).Rows(i)("IMPORTEREMESA")
            Next
            ' The total shows at least two integer digits: 5.5 becomes 05.50.
            txtImporteTotal.Text = Format(totalImporte, "###,###,#00.00")
            txtTotalDocs.Text = dt.Tables(0).Rows.Count

            ' A new table for each query; the handlers added at the end attach to this table.
            dtb = BuildTable()


            For i = 0 To dt.Tables(0).Rows.Count - 1
                ' A DESTINOID outside 1 to 3 keeps the text of the previous row.
                Select Case dt.Tables(0).Rows(i)("DESTINOID")
                    Case 1
                        Destino = "BOFA"
                    Case 2
                        Destino = "WELLS FARGO"
                    Case 3
                        Destino = "OTRO"
                End Select

                ' One currency lookup per row: the description from column 1, or the raw id when
                ' nothing is found.
                Dim ds = busca_moneda(dt.Tables(0).Rows(i)("MONEDAID"))

                If Not ds Is Nothing AndAlso Not ds.Tables.Count = 0 AndAlso Not ds.Tables(0).Rows.Count = 0 Then
                    Moneda = ds.Tables(0).Rows(0)(1)
                Else
                    Moneda = dt.Tables(0).Rows(i)("MONEDAID")
                End If

                Folio = dt.Tables(0).Rows(i)("FOLIO").ToString

                ' Destinations 1 and 2 build the band from C1 to C4 joined; others use the stored
                ' MIRC. Spaces are removed when the value is stored.
                If dt.Tables(0).Rows(i)("DESTINOID") = 1 Or dt.Tables(0).Rows(i)("DESTINOID") = 2 Then
                    MIRC = dt.Tables(0).Rows(i)("C1") & dt.Tables(0).Rows(i)("C2") & dt.Tables(0).Rows(i)("C3") & dt.Tables(0).Rows(i)("C4")
                Else
                    MIRC = CStr(dt.Tables(0).Rows(i)("MIRC"))
                End If

                ' DescDocumento becomes Desconocido when the table has no rows; with no table at
                ' all it keeps the previous row's text.
                Dim ds1 = getTipoDocDesc(CInt(dt.Tables(0).Rows(i)("DOCTYPE")))
                If ds1.Tables.Count > 0 Then
                    If ds1.Tables(0).Rows.Count > 0 Then
                        DescDocumento = ds1.Tables(0).Rows(0)(0)
                    Else
                        DescDocumento = "Desconocido"
                    End If
                End If

                ' Order must match BuildTable. SECUENCIA joins LOTEID in seven digits and CONS in
                ' eight, so LOTEID 1234 and CONS 56 give 000123400000056. PLAZA is PLAZAID
                ' followed by SUCURSAL. SEL starts as Y for destinations 1 and 2 and N otherwise,
                ' and SISTEMA is T for system 1 and A otherwise.
                Dim valoresCampos() As Object = {dt.Tables(0).Rows(i)("DOCUMENTOID"), Destino, Format(dt.Tables(0).Rows(i)("IMPORTEREMESA"), "###,###,##0.00"), dt.Tables(0).Rows(i)("PRODUCTO"), dt.Tables(0).Rows(i)("PLAZA") & " " & dt.Tables(0).Rows(i)("DESCSUC"), Moneda, dt.Tables(0).Rows(i)("FECHAPROCESO"), dt.Tables(0).Rows(i)("REMESEROID"), Format(CInt(dt.Tables(0).Rows(i)("LOTEID")), "0000000") & Format(CInt(dt.Tables(0).Rows(i)("CONS")), "00000000"), dt.Tables(0).Rows(i)("LOTEID"), MIRC.Replace(" ", ""), Folio, dt.Tables(0).Rows(i)("PLAZAID") & dt.Tables(0).Rows(i)("SUCURSAL"), IIf(dt.Tables(0).Rows(i)("DESTINOID") = 1 Or dt.Tables(0).Rows(i)("DESTINOID") = 2, "Y", "N"), IIf(CInt(dt.Tables(0).Rows(i)("SISTEMAID")) = 1, "T", "A"), dt.Tables(0).Rows(i)("CENTRO_COSTO"), dt.Tables(0).Rows(i)("CONS"), dt.Tables(0).Rows(i)("C1"), dt.Tables(0).Rows(i)("C2"), dt.Tables(0).Rows(i)("C3"), dt.Tables(0).Rows(i)("C4"), dt.Tables(0).Rows(i)("MIRC"), DescDocumento, dt.Tables(0).Rows(i)("T7")}

                CGrid.AddRowToTable(dtb, valoresCampos)

            Next i

            ' get table style
            Dim dt1 As DataGridTableStyle = CGrid.GetTableStyle(dtb)

            ' Zero-width styles such as NUM hide a column on screen while it stays in the table
            ' for generation and reports.
            Dim cs1 As New CGridTextBoxStyle("NUM", 0, HorizontalAlignment.Left, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs1)

            Dim destinos(2) As String
            destinos(0) = "BOFA"
            destinos(1) = "WELLS FARGO"
            destinos(2) = "OTRO"

            ' The destination column is a combo limited to the three destination texts; its
            ' TextChanged is wired to Row_Changed below.
            cs5 = New CGridComboBoxStyle("DESTINO", 50, HorizontalAlignment.Left, "Destino", Destino, destinos, ComboBoxStyle.Simple)
            CGrid.AddColumn(dt1, cs5)

            Dim cs2 As New CGridTextBoxStyle("IMPORTE", 90, HorizontalAlignment.Right, True, "Importe        ", String.Empty, "")
            CGrid.AddColumn(dt1, cs2)


            Dim cs3 As New CGridTextBoxStyle("PRODUCTO", 60, HorizontalAlignment.Center, True, "Producto", String.Empty, "")
            CGrid.AddColumn(dt1, cs3)

            Dim cs7 As New CGridTextBoxStyle("DESC", 120, HorizontalAlignment.Left, True, "Descripción", String.Empty, "")
            CGrid.AddColumn(dt1, cs7)

            cs19 = New CGridTextBoxStyle("MONEDA", 60, HorizontalAlignment.Center, True, "Moneda", String.Empty, "")
            CGrid.AddColumn(dt1, cs19)

            Dim cs12 As New CGridTextBoxStyle("FECHAP", 60, HorizontalAlignment.Left, True, "Fecha", String.Empty, "")
            CGrid.AddColumn(dt1, cs12)

            Dim cs18 As New CGridTextBoxStyle("CLIENTE", 60, HorizontalAlignment.Center, True, "Cliente", String.Empty, "")
            CGrid.AddColumn(dt1, cs18)

            Dim cs9 As New CGridTextBoxStyle("SECUENCIA", 100, HorizontalAlignment.Right, True, "Secuencia", String.Empty, "")
            CGrid.AddColumn(dt1, cs9)

            cs6 = New CGridTextBoxStyle("LOTE", 40, HorizontalAlignment.Left, True, "Lote", String.Empty, "")
            CGrid.AddColumn(dt1, cs6)

            Dim cs4 As New CGridTextBoxStyle("BANDA", 200, HorizontalAlignment.Left, True, "Banda", String.Empty, "")
            CGrid.AddColumn(dt1, cs4)

            Dim cs13 As New CGridTextBoxStyle("FOLIO", 60, HorizontalAlignment.Left, True, "Folio", String.Empty, "")
            CGrid.AddColumn(dt1, cs13)

            Dim cs11 As New CGridTextBoxStyle("PLAZA", 60, HorizontalAlignment.Left, True, "Plaza/Suc", String.Empty, "")
            CGrid.AddColumn(dt1, cs11)

            ' SEL is a check box style whose two stored values are N and Y.
            Dim cs8 As New CGridCheckBoxStyle("SEL", 40, HorizontalAlignment.Center, False, "Selec.", "", "N", "Y", False, "")
            CGrid.AddColumn(dt1, cs8)

            Dim cs14 As New CGridTextBoxStyle("SISTEMA", 60, HorizontalAlignment.Center, True, "Sistema", String.Empty, "")
            CGrid.AddColumn(dt1, cs14)

            Dim cs15 As New CGridTextBoxStyle("CCOSTO", 0, HorizontalAlignment.Left, True, "C.C.", String.Empty, "")
            CGrid.AddColumn(dt1, cs15)

            Dim cs16 As New CGridTextBoxStyle("CONS", 0, HorizontalAlignment.Right, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs16)

            Dim cs21 As New CGridTextBoxStyle("C1", 0, HorizontalAlignment.Right, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs21)

            Dim cs23 As New CGridTextBoxStyle("C2", 0, HorizontalAlignment.Right, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs23)

            Dim cs24 As New CGridTextBoxStyle("C3", 0, HorizontalAlignment.Right, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs24)

            Dim cs25 As New CGridTextBoxStyle("C4", 0, HorizontalAlignment.Right, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs25)

            Dim cs26 As New CGridTextBoxStyle("MIRC", 0, HorizontalAlignment.Center, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs26)

            Dim cs27 As New CGridTextBoxStyle("DOCTYPE", 0, HorizontalAlignment.Center, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs27)

            Dim cs28 As New CGridTextBoxStyle("T7", 0, HorizontalAlignment.Center, True, "", String.Empty, "")
            CGrid.AddColumn(dt1, cs28)

            With DgridCW
                .BackColor = Color.GhostWhite
                .BackgroundColor = Color.Lavender
                .BorderStyle = BorderStyle.None
                .CaptionBackColor = Color.RoyalBlue
                .CaptionFont = New Font("Tahoma", 10, FontStyle.Bold)
                .CaptionForeColor = Color.Bisque
                .CaptionText = ""
                .Font = New Font("Tahoma", 8)
                .ParentRowsBackColor = Color.Lavender
                .ParentRowsForeColor = Color.MidnightBlue
            End With
            CGrid.SetGridStyle(DgridCW, dtb, dt1)
            CGrid.DisableAddNew(DgridCW, Me)
            DgridCW.CaptionVisible = False

            dtb.DefaultView.AllowDelete = False
            ' The table's RowChanging and RowChanged keep the edited row selected, and the combo's
            ' TextChanged sends each destination change to the service through Row_Changed.
            AddHandler dtb.RowChanging, AddressOf Row_ExitInDestino
            AddHandler dtb.RowChanged, AddressOf Row_Exit
            AddHandler cs5.cgCombo.TextChanged, New EventHandler(AddressOf Row_Changed)

        End If
    End Sub


    ''' <summary>
    ''' After confirmation, deletes the current document's images in the service and requeries state
    ''' 6 only to refresh the document count; the grid is not rebuilt here.
    ''' </summary>
    Private Sub Row_Deleting(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        If MessageBox.Show("Esta seguro de borrar este documento ?", "Advertencia", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            proxy.DeleteDataImagesRemesas(ticket, ProyectoId, CInt(DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("NUM"))))
            _dtt = GetFilesRemesas(inttare, PlzSucID, 0, Fecha_D, Fecha_H, 0, 6, sist, DestinoSel)
            txtTotalDocs.Text = _dtt.Tables(0).Rows.Count
        Else
            DgridCW.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' After a row change, records the clicked cell and reselects the current row; it does nothing
    ''' when the grid has no data source or no rows.
    ''' </summary>
    Private Sub Row_Exit(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        If (Not DgridCW.DataSource Is Nothing) And CType(DgridCW.DataSource, DataTable).Rows.Count >= 1 Then
            ClickedRowIndex = CGrid.GetClickedCellAndRow(CType(DgridCW.DataSource, DataTable), DgridCW, ClickedColumnName, result, False)
            Try
                DgridCW.Select(DgridCW.CurrentCell.RowNumber)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Before a row change, reselects the current row only when the click was on the destination
    ''' column.
    ''' </summary>
    Private Sub Row_ExitInDestino(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)
        If (Not DgridCW.DataSource Is Nothing) And CType(DgridCW.DataSource, DataTable).Rows.Count >= 1 Then
            ClickedRowIndex = CGrid.GetClickedCellAndRow(CType(DgridCW.DataSource, DataTable), DgridCW, ClickedColumnName, result, False)

            If ClickedColumnName.ToUpper = "DESTINO" Then
                Try
                    DgridCW.Select(DgridCW.CurrentCell.RowNumber)
                Catch ex As Exception
                End Try
            End If

        End If
    End Sub


    ''' <summary>
    ''' Maps the combo text to a destination id and sends it for the current row's document at once,
    ''' without requerying. OTRO gives 3 and unchecks SEL, the two destination texts give 1 or 2 and
    ''' check SEL, and any other text gives 0.
    ''' </summary>
    Private Sub Row_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Dim DestinoID As Integer = 0

        If cs5.cgCombo.Text.Trim.ToUpper = "OTRO" Then
            DestinoID = 3
            DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("SEL")) = False
        Else
            DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("SEL")) = True
            If cs5.cgCombo.Text.Trim.ToUpper = "BOFA" Then
                DestinoID = 1
            End If

            If cs5.cgCombo.Text.Trim.ToUpper = "WELLS FARGO" Then
                DestinoID = 2
            End If
        End If

        proxy.UpdateDestinoRemesas(ticket, ProyectoId, CInt(DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("NUM"))), DestinoID)

    End Sub

    ''' <summary>
    ''' Sends the same destination for every row of dtb, one service call per row, reading each NUM
    ''' from the grid by row index, then requeries behind FProceso so the view reflects the new
    ''' destinations.
    ''' </summary>
    Private Sub UpdateDestinos(ByVal _destino As Integer)

        For i As Integer = 0 To dtb.Rows.Count - 1

            proxy.UpdateDestinoRemesas(ticket, ProyectoId, CInt(DgridCW(i, dtb.Columns.IndexOf("NUM"))), _destino)

        Next

        Try
            DgridCW.Focus()
            DgridCW.Refresh()
            DgridCW.Select(0)
        Catch ex As Exception

        End Try

        Dim vf As New FProceso
        destino.Enabled = False
        vf.Show()
        Consulta()
        vf.Close()
    End Sub

    ''' <summary>
    ''' Builds a fixed table style with hidden key columns and editable entry columns; it is added
    ''' to the grid only for the Remesas lot type, where it maps to the Remesas table name.
    ''' </summary>
    Private Sub FormatDGridTablesColumsForChecks()
        Dim tsDataGrid As New DataGridTableStyle

        With tsDataGrid
            .AlternatingBackColor = Color.GhostWhite
            .BackColor = Color.GhostWhite
            .ForeColor = Color.MidnightBlue
            .GridLineColor = Color.RoyalBlue
            .HeaderBackColor = Color.MidnightBlue
            .HeaderFont = New Font("Tahoma", 8, FontStyle.Bold)
            .HeaderForeColor = Color.Lavender
            .SelectionBackColor = Color.Teal
            .SelectionForeColor = Color.PaleGreen
            .RowHeadersVisible = False
            If Me.TipoLote = tipoloteEnum.Remesas Then
                .MappingName = GSTR_TABLE_NAME_FOR_REMESAS
            Else
                .MappingName = GSTR_TABLE_NAME_FOR_CHECKS
            End If
            .PreferredColumnWidth = 125
            .PreferredRowHeight = 15
        End With

        Dim nombreCampo0 As New DataGridTextBoxColumn
        With nombreCampo0
            .HeaderText = ""
            .MappingName = "DOCID"
            .Width = 0
            .Alignment = HorizontalAlignment.Center
            .ReadOnly = True
        End With

        Dim nombreCampo1 As New DataGridTextBoxColumn
        With nombreCampo1
            .HeaderText = ""
            .MappingName = "NUM"
            .Width = 0
            .Alignment = HorizontalAlignment.Center
            .ReadOnly = True
        End With

        Dim nombreCampo2 As New DataGridTextBoxColumn
        With nombreCampo2
            .HeaderText = "Divisa"
            .MappingName = "DIVISA"
            .Width = 60
            .Alignment = HorizontalAlignment.Center
            .ReadOnly = False
            With .TextBox
                .MaxLength = 4
                .AcceptsReturn = False
            End With
        End With

        Dim nombreCampo3 As New DataGridTextBoxColumn
        With nombreCampo3
            .HeaderText = "Tránsito"
            .MappingName = "TRANSITO"
            .Width = 82
            .Alignment = HorizontalAlignment.Center
            .TextBox.MaxLength = 9
            .ReadOnly = False
            .TextBox.AcceptsReturn = False
        End With

        Dim nombreCampo4 As New DataGridTextBoxColumn
        With nombreCampo4
            .HeaderText = ""
            .MappingName = "LOTE"
            .Width = 0
            .Alignment = HorizontalAlignment.Center
            .TextBox.MaxLength = 12
            .ReadOnly = False
            .TextBox.AcceptsReturn = False
        End With

        Dim nombreCampo5 As New DataGridTextBoxColumn
        With nombreCampo5
            .HeaderText = "Cuenta"
            .MappingName = "CUENTA"
            .Width = 82
            .Alignment = HorizontalAlignment.Center
            .TextBox.MaxLength = 9
            .ReadOnly = False
            .TextBox.AcceptsReturn = False
        End With

        Dim nombreCampo6 As New DataGridTextBoxColumn
        With nombreCampo6
            ' The bank column is configured only for Cheques and Devoluciones and is not in the
            ' Remesas column list added below.
            If Me.TipoLote = tipoloteEnum.Cheques Or Me.TipoLote = tipoloteEnum.Devoluciones Then
                .HeaderText = ""
                .MappingName = "BANCO"
                .Width = 0
                .ReadOnly = True
                .Alignment = HorizontalAlignment.Center
                .TextBox.Text = 3
            End If
        End With

        ' * (esta columna es cambiada por desc_suc, tabla de plazas)
        Dim nombreCampo7 As New DataGridTextBoxColumn
        With nombreCampo7
            .HeaderText = "Sucursal"
            .MappingName = "SUCURSAL"
            .Width = 80
            .ReadOnly = True
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo8 As New DataGridTextBoxColumn
        With nombreCampo8
            .HeaderText = "Importe"
            .MappingName = "IMPORTE"
            .Width = 140
            .Format = "c"
            ' Importe is editable only for the Remesas lot type.
            If Me.TipoLote = tipoloteEnum.Remesas Then
                .ReadOnly = False
            Else
                .ReadOnly = True
            End If
            .Alignment = HorizontalAlignment.Center
            .TextBox.MaxLength = 17
            String.Format(" ###,###,##0.00", nombreCampo8.MappingName)
            .TextBox.AcceptsReturn = False
        End With

        Dim nombreCampo9 As New DataGridTextBoxColumn
        With nombreCampo9
            .HeaderText = ""
            .MappingName = "INDICEIMG"
            .Width = 0
            .ReadOnly = True
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo10 As New DataGridTextBoxColumn
        With nombreCampo10
            .HeaderText = "Sistema"
            .MappingName = "SISTEMA"
            .Width = 74
            .Alignment = HorizontalAlignment.Center
            .ReadOnly = True
        End With

        Dim nombreCampo12 As New DataGridTextBoxColumn
        With nombreCampo12
            .HeaderText = "Producto"
            .MappingName = "PRODUCTO"
            .Width = 60
            .ReadOnly = True
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo13 As New DataGridBoolColumn
        With nombreCampo13
            .HeaderText = ""
            .MappingName = "SEL"
            .Width = 30
            .ReadOnly = False
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo14 As New DataGridTextBoxColumn
        With nombreCampo14
            .HeaderText = "CS"
            .MappingName = "CS"
            .Width = 84
            .ReadOnly = False
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo15 As New DataGridTextBoxColumn
        With nombreCampo15
            .HeaderText = ""
            .MappingName = "DATO"
            .Width = 0
            .ReadOnly = False
            .Alignment = HorizontalAlignment.Center
        End With

        Dim nombreCampo16 As New DataGridTextBoxColumn
        With nombreCampo16
            .HeaderText = ""
            .MappingName = "FECHA"
            .Width = 0
            .ReadOnly = False
            .Alignment = HorizontalAlignment.Center
        End With


        If Me.TipoLote = tipoloteEnum.Remesas Then
            ' Columns appear in this array's order, with the SEL check box first.
            tsDataGrid.GridColumnStyles.AddRange(New DataGridColumnStyle() {nombreCampo13, nombreCampo0, nombreCampo1, nombreCampo10, nombreCampo12, nombreCampo2, nombreCampo7, nombreCampo14, nombreCampo3, nombreCampo4, nombreCampo5, nombreCampo8, nombreCampo9, nombreCampo15, nombreCampo16})
            DgridCW.TableStyles.Add(tsDataGrid)
        End If

    End Sub

    ''' <summary>
    ''' Skipped while hitbutton is 1, so bulk cell writes do not load images.
    ''' </summary>
    Private Sub DgridCW_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DgridCW.CurrentCellChanged
        If hitbutton = 0 Then
            ChangeImageByRow()
        End If

    End Sub
    ''' <summary>
    ''' Follows the current grid row. It loads the plaza keys and the lot, builds the image name
    ''' from the row, resolves it through the service and shows the decrypted front image. Any
    ''' exception resets the picture and ImageSigned and shows the error.
    ''' </summary>
    Sub ChangeImageByRow()

        Try

            ClickedRowIndex = CGrid.GetClickedCellAndRow(CType(DgridCW.DataSource, DataTable), DgridCW, ClickedColumnName, result, False)
            ' Clicking DESTINO or SEL leaves the selection alone so the combo or check box can be
            ' edited without the row jumping.
            If ClickedColumnName.ToUpper <> "DESTINO" And ClickedColumnName.ToUpper <> "SEL" Then 'permite que seleccione el destino sin mover la imagen
                DgridCW.Select(DgridCW.CurrentCell.RowNumber)
            End If

            DgridCW.Refresh()

            ' A current row equal to the row count is the grid's new-row position; editing is
            ' re-enabled and no image is loaded.
            If dtb.Rows.Count = DgridCW.CurrentCell.RowNumber Then
                DgridCW.ReadOnly = False
                Exit Sub
            End If

            ' FECHAP becomes the default name passed to the image service by GetImagePath.
            Fecha_C = DgridCW(DgridCW.CurrentRowIndex, dtb.Columns.IndexOf("FECHAP"))
            _strdefaultnameRangerImage = Fecha_C

            If dtb.Rows.Count > 0 Then
                If _isrowchanged Then
                    dts.Tables(0).Rows(_lastrow)(8) = _reseditedvalue
                    _isrowchanged = False
                    DgridCW.CurrentRowIndex = _lastrow
                Else
                    _browseitem = DgridCW.CurrentCell.RowNumber + 1

                    DgridCW.SelectionBackColor = Color.Blue
                    DgridCW.SelectionForeColor = Color.White

                    If (_indeximages = DgridCW.CurrentCell.RowNumber) And _indeximages > 0 Then

                        DgridCW.CurrentRowIndex = _indeximages - 1
                        If inttare = tipoloteEnum.Remesas Or inttare = tipoloteEnum.RechazosRemesas Then

                            ' Name pattern: \Remesa\ and the lot, then FECHAP, the lot in twelve
                            ' digits, CONS and the A side with the .Tif.fir.cif extensions.
                            Dim imagePath As String = "\Remesa\" & Lote & "\"
                            ImageSigned = imagePath & _strdefaultnameRangerImage & Format(CInt(Lote), "000000000000") & CInt(DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("CONS"))) & "A" & ".Tif" & ".fir" & ".cif"
                        Else
                            'se deja igual que remesas pero cambiando la variable de sucursal por lote
                            ImageSigned = PathImage & Lote & "\" & _strdefaultnameRangerImage & Format(CInt(Lote), "000000000000") & DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("CONS")) & "A" & ".Tif" & ".fir" & ".cif"
                        End If

                        DisplayImage()
                    Else
                        If DgridCW.CurrentCell.RowNumber < 0 Then
                            If dtb.Rows.Count > 1 Then
                                If inttare = tipoloteEnum.Remesas Or inttare = tipoloteEnum.RechazosRemesas Then
                                    ImageSigned = PathImage & "\C21\" & Lote & "\" & _strdefaultnameRangerImage & Format(CInt(Lote), "000000000000") & DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("CONS")) & "A" & ".Tif" & ".fir" & ".cif"
                                Else
                                    'se deja igual que remesas pero cambiando la variable de sucursal por lote
                                    ImageSigned = PathImage & Lote & "\" & _strdefaultnameRangerImage & Format(CInt(Lote), "000000000000") & DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("CONS")) & "A" & ".Tif" & ".fir" & ".cif"
                                End If
                            Else
                                Picture.Image = _originalbitmap
                                ImageSigned = ""
                                DgridCW.Enabled = False
                                DisplayImage()
                            End If

                        Else

                            ' Keys must be loaded for this row's plaza before DisplayImage,
                            ' because decryption derives its key from them.
                            PlzSuc = DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("PLAZA"))
                            getKeys()
                            Lote = DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("LOTE"))

                            Dim lrpathImage As String
                            Dim lngCons As Long = DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("NUM"))
                            If inttare = tipoloteEnum.Remesas Or inttare = tipoloteEnum.RechazosRemesas Then ' para Rechazos de Remesa
                                ' The lot is padded to ten digits and NUM to twenty, with A for
                                ' the front: lot 1234 and NUM 56 give
                                ' \Remesa\0000001234\00000000000000000056A.
                                lrpathImage = "\Remesa\" & CStr(Lote).PadLeft(10, "0"c) & "\" & String.Format("{0:D20}", lngCons) & "A" 'Dec-23
                                ImageSigned = GetImagePath(lrpathImage)
                            Else
                                ' For other lot types: plaza folder, lot in ten digits, then
                                ' plaza, lot and CONS in five digits with the A side and .Tif.fir
                                ' extensions.
                                lrpathImage = "\" & PlzSuc & "\" & Format(CInt(Lote), "0000000000") & "\" & PlzSuc & Format(CInt(Lote), "0000000000") & Format(CInt(DgridCW(DgridCW.CurrentCell.RowNumber, dtb.Columns.IndexOf("CONS"))), "00000") & "A" & ".Tif" & ".fir" 'Dec-23
                                ImageSigned = GetImagePath(lrpathImage)
                            End If



                        End If

                        DisplayImage()
                    End If

                End If

            Else
                ' An empty table shows the placeholder and binds a new, empty table to the grid.
                Picture.Image = _originalbitmap
                DgridCW.DataSource = BuildTable()
                DisplayImage()
            End If

            Button4.Enabled = True

        Catch ex As Exception
            Picture.Image = _originalbitmap
            ImageSigned = ""
            MessageBox.Show("Error al leer la imagen: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Property SizeW() As String
        Get
            Return _sizew
        End Get
        Set(ByVal Value As String)
            _sizew = Value
        End Set
    End Property

    ''' <summary>
    ''' Lot type that drives BuildTable and the style code; VistaCheck21 sets it to Remesas before
    ''' each rebuild.
    ''' </summary>
    Public Shadows Property TipoLote() As tipoloteEnum
        Get
            Return _tl
        End Get
        Set(ByVal Value As tipoloteEnum)
            _tl = Value
        End Set
    End Property

    Public Property PlzSuc() As String
        Get
            Return _plzsuc
        End Get
        Set(ByVal Value As String)
            _plzsuc = Value
        End Set
    End Property

    Public Property PlzSucID() As String
        Get
            Return _plzsucid
        End Get
        Set(ByVal Value As String)
            _plzsucid = Value
        End Set
    End Property

    Public Property SContainer() As String
        Get
            Return _scontainer
        End Get
        Set(ByVal Value As String)
            _scontainer = Value
        End Set
    End Property

    Public Property SizeH() As String
        Get
            Return _sizeh
        End Get
        Set(ByVal Value As String)
            _sizeh = Value
        End Set
    End Property

    Public Property SecureContainer() As String
        Get
            Return _secureContainer
        End Get
        Set(ByVal Value As String)
            _secureContainer = Value
        End Set
    End Property

    Public Property PublicKey() As String
        Get
            Return _publickey
        End Get
        Set(ByVal Value As String)
            _publickey = Value
        End Set
    End Property

    Public Property SecurityLevel() As Integer
        Get
            Return _securitylevel
        End Get
        Set(ByVal Value As Integer)
            _securitylevel = Value
            Select Case _securitylevel
                Case 1

                Case 2

                Case 3

            End Select
        End Set
    End Property


    Public Property ImageSigned() As String
        Get
            Return _imagesigned
        End Get
        Set(ByVal Value As String)
            _imagesigned = Value
        End Set
    End Property

    Public Property Moneda() As String
        Get
            Return _moneda
        End Get
        Set(ByVal Value As String)
            _moneda = Value
        End Set
    End Property

    Public Property Image() As String
        Get
            Return _image
        End Get
        Set(ByVal Value As String)
            _image = Value
        End Set
    End Property

    Public Property FileConfigRanger() As String
        Get
            Return _fileconfigranger
        End Get
        Set(ByVal Value As String)
            _fileconfigranger = Value
        End Set
    End Property

    Public Property Terminal() As String
        Get
            Return _terminal
        End Get
        Set(ByVal Value As String)
            _terminal = Value
        End Set
    End Property

    Public Property FileConfig() As String
        Get
            Return _archivodeconfiguracion
        End Get
        Set(ByVal Value As String)
            _archivodeconfiguracion = Value
        End Set
    End Property

    Public Property PathFileConfig() As String
        Get
            Return _pathfileconfig
        End Get
        Set(ByVal Value As String)
            _pathfileconfig = Value
        End Set
    End Property


    Public Property Lote() As String
        Get
            Return _lote
        End Get
        Set(ByVal Value As String)
            _lote = Value
        End Set
    End Property


    Public Property Fecha_C() As String
        Get
            Return _fecha_c
        End Get
        Set(ByVal Value As String)
            _fecha_c = Value
        End Set
    End Property


    Public Property Fecha_D() As String
        Get
            Return _fecha_d
        End Get
        Set(ByVal Value As String)
            _fecha_d = Value
        End Set
    End Property

    Public Property Fecha_H() As String
        Get
            Return _fecha_h
        End Get
        Set(ByVal Value As String)
            _fecha_h = Value
        End Set
    End Property

    Public Property CajaID() As String
        Get
            Return _cajaid
        End Get
        Set(ByVal Value As String)
            _cajaid = Value
        End Set
    End Property


    ''' <summary>
    ''' Lot type sent to the queries and tested when building image paths; the Load handler sets it
    ''' to Remesas.
    ''' </summary>
    Public Property inttare() As Integer
        Get
            Return _inttare
        End Get
        Set(ByVal Value As Integer)
            _inttare = Value
        End Set
    End Property

    ''' <summary>
    ''' When unset (empty) the getter returns today, so output folders are named for the current
    ''' day. The setter stores the date as text, and CDate converts it back in the current culture.
    ''' </summary>
    Public Property Fecha_p() As Date
        Get
            If _fecha_p = Nothing Then
                Return Date.Today
            Else
                Return CDate(_fecha_p)
            End If
        End Get
        Set(ByVal Value As Date)
            _fecha_p = Value
        End Set
    End Property

    ''' <summary>
    ''' Schema of the DATOS table handed to the generator. MaxLength is enforced on the string
    ''' columns, so a longer value makes AddRowDatos fail for that row. IMPORTE is Double and
    ''' DOCUMENTOID Int64; SUCURSAL holds the one-character plaza-run flag.
    ''' </summary>
    Private Function CrearTabla() As DataTable

        Try

            Dim dt As New DataTable("DATOS")
            Dim dcolum As DataColumn
            Dim sType As Type = System.Type.GetType("System.String")
            Dim iType As Type = System.Type.GetType("System.Double")

            '-----------------------------------------------
            'Creamos las columnas de nuestra tabla
            '-----------------------------------------------

            'Campo PLAZA 
            dcolum = New DataColumn("PLAZA")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 6
            dt.Columns.Add(dcolum)

            'Campo CCOSTO 
            dcolum = New DataColumn("CCOSTO")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 100
            dt.Columns.Add(dcolum)

            'Campo DESC
            dcolum = New DataColumn("DESC")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 120
            dt.Columns.Add(dcolum)

            'Campo LOTE
            dcolum = New DataColumn("LOTE")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 40
            dt.Columns.Add(dcolum)

            'Campo FOLIO 
            dcolum = New DataColumn("FOLIO")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 60
            dt.Columns.Add(dcolum)

            'Campo fechap
            dcolum = New DataColumn("FECHAP")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 60
            dt.Columns.Add(dcolum)

            'Campo BANDA 
            dcolum = New DataColumn("BANDA")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 200
            dt.Columns.Add(dcolum)

            'Campo IMPORTE
            dcolum = New DataColumn("IMPORTE")
            dcolum.DataType = System.Type.GetType(iType.FullName)
            dt.Columns.Add(dcolum)

            'Campo MONEDA
            dcolum = New DataColumn("MONEDA")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 60
            dt.Columns.Add(dcolum)

            'Campo CONS
            dcolum = New DataColumn("CONS")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 100
            dt.Columns.Add(dcolum)

            'Campo C1
            dcolum = New DataColumn("C1")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 20
            dt.Columns.Add(dcolum)

            'Campo C2
            dcolum = New DataColumn("C2")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 5
            dt.Columns.Add(dcolum)

            'Campo C3
            dcolum = New DataColumn("C3")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 9
            dt.Columns.Add(dcolum)

            'Campo C4
            dcolum = New DataColumn("C4")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 30
            dt.Columns.Add(dcolum)

            'Campo Sistema
            dcolum = New DataColumn("SISTEMA")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 60
            dt.Columns.Add(dcolum)

            'Campo Secuencia
            dcolum = New DataColumn("SECUENCIA")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 100
            dt.Columns.Add(dcolum)

            'Campo Cliente
            dcolum = New DataColumn("CLIENTE")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 60
            dt.Columns.Add(dcolum)

            'Campo sucursal
            dcolum = New DataColumn("SUCURSAL")
            dcolum.DataType = System.Type.GetType(sType.FullName)
            dcolum.MaxLength = 1
            dt.Columns.Add(dcolum)

            'Campo DOCUMENTOID
            dcolum = New DataColumn("DOCUMENTOID")
            dcolum.DataType = System.Type.GetType("System.Int64")
            dt.Columns.Add(dcolum)

            Return dt

        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Appends one DATOS row. On any failure, such as a value over a column's MaxLength, the error
    ''' is shown and the row is left out. Button1_Click still counts that row, so its totals then
    ''' differ from the files'.
    ''' </summary>
    Private Sub AddRowDatos(ByRef dtDatos As DataTable, ByVal strPlaza As String, ByVal strCCosto As String, ByVal strDesc As String, ByVal strLote As String, ByVal strFolio As String, ByVal strFechap As String, ByVal strBanda As String, ByVal dblImporte As Double, ByVal strMoneda As String, ByVal strCons As String, ByVal strC1 As String, ByVal strC2 As String, ByVal strC3 As String, ByVal strC4 As String, ByVal strSistema As String, ByVal strSecuencia As String, ByVal strCliente As String, ByVal strSuc As String, ByVal documentoID As Int64)

        Dim rowDatos As DataRow

        Try

            rowDatos = dtDatos.NewRow()
            'Insertamos los datos
            rowDatos("PLAZA") = strPlaza.Trim()
            rowDatos("CCOSTO") = strCCosto
            rowDatos("DESC") = strDesc
            rowDatos("LOTE") = strLote
            rowDatos("FOLIO") = strFolio
            rowDatos("FECHAP") = strFechap
            rowDatos("BANDA") = strBanda
            rowDatos("IMPORTE") = dblImporte
            rowDatos("MONEDA") = strMoneda
            rowDatos("CONS") = strCons
            rowDatos("C1") = strC1
            rowDatos("C2") = strC2
            rowDatos("C3") = strC3
            rowDatos("C4") = strC4
            rowDatos("SISTEMA") = strSistema
            rowDatos("SECUENCIA") = strSecuencia
            rowDatos("CLIENTE") = strCliente
            rowDatos("SUCURSAL") = strSuc
            rowDatos("DOCUMENTOID") = documentoID

            'Agregamos la fila
            dtDatos.Rows.Add(rowDatos)
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            rowDatos = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Copies public instance property values from src to dest by name, only where dest has a
    ''' property of exactly the same type. Properties that dest lacks, that have another type or
    ''' that fail to set are skipped silently. A Nothing dest returns at once.
    ''' </summary>
    Private Sub copiarPropiedades(ByRef src As Object, ByRef dest As Object)

        If dest Is Nothing Then
            Exit Sub
        End If

        Dim objSrc As System.Type = src.GetType()
        Dim objDest As System.Type = dest.GetType

        For Each psrc As System.Reflection.PropertyInfo In objSrc.GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.GetProperty)

            Dim pdest As System.Reflection.PropertyInfo = objDest.GetProperty(psrc.Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.SetField)

            ' Type identity is required, so properties whose types come from the two separate web
            ' references differ and are not copied.
            If Not pdest Is Nothing AndAlso pdest.PropertyType Is psrc.PropertyType Then
                Try
                    pdest.SetValue(dest, psrc.GetValue(src, Nothing), System.Reflection.BindingFlags.Default, Nothing, Nothing, Nothing)


                Catch
                End Try

            End If

        Next
    End Sub

End Class
