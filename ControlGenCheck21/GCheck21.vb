Imports System.IO
Imports System.Text
Imports System.Xml

''' <summary>
''' Writes the X9.37 image cash letter files for BOFA and Wells Fargo from the DATOS table that the
''' control fills: one file with one cash letter, a new bundle where SUCURSAL is "S", and for each
''' item its check detail with its front and back image, fetched from the WsCheques service with
''' WsTicket and ProyectoID and decrypted with XmlKeys. Beside each file goes its control file.
''' Every record is a 4-byte big-endian length and then the record in EBCDIC (code page 37).
''' </summary>
Public Class GCheck21

    ' The bank identifiers of the headers, one set a bank: destination routing number, ECE
    ' institution routing number, destination name and origin name.
    Private Shared ReadOnly BOFA() As String = {"026009593", "026009593", "BANK OF AMERICA", "ORIGEN CHECK21"}
    Private Shared ReadOnly WELLSFARGO() As String = {"121000248", "121000248", "WELLS FARGO BANK", "ORIGEN CHECK21"}

    Private ReadOnly _rutaControl As String
    Private ReadOnly _rutaRespaldo As String
    Private ReadOnly _rutaFileServ As String
    Private ReadOnly _rutaEjeServ As String
    Private ReadOnly _proxy As New WsCheques.WsCheques
    Private ReadOnly _ebcdic As Encoding = Encoding.GetEncoding(37)

    Public Property XmlKeys As String
    Public Property ProyectoID As Integer
    Public Property WsTicket As WsCheques.IDTicket

    Public Sub New(ByVal rutaControl As String, ByVal rutaRespaldo As String, ByVal rutaFileServ As String, ByVal rutaEjeServ As String, ByVal wsUrl As String)
        _rutaControl = rutaControl
        _rutaRespaldo = rutaRespaldo
        _rutaFileServ = rutaFileServ
        _rutaEjeServ = rutaEjeServ
        _proxy.Url = wsUrl
    End Sub

    ''' <summary>
    ''' Writes cPath\BOFAyyyyMMdd\name.payload and name.c.
    ''' </summary>
    Public Sub GeneraBOFA(ByVal cPath As String, ByVal ds As DataSet, ByRef dsResumen As DataSet, ByRef dsDetalle As DataSet)
        Genera(cPath, "BOFA", ".c", 1, BOFA, ds, dsResumen, dsDetalle)
    End Sub

    ''' <summary>
    ''' Writes cPathW\WELLSFARGOyyyyMMdd\name.payload and name.CTRL, with no type 61 credit record.
    ''' </summary>
    Public Sub GeneraWCVIA_WithNo61(ByVal cPathW As String, ByVal ds As DataSet, ByRef dsResumen As DataSet, ByRef dsDetalle As DataSet)
        Genera(cPathW, "WELLSFARGO", ".CTRL", 2, WELLSFARGO, ds, dsResumen, dsDetalle)
    End Sub

    Private Sub Genera(ByVal ruta As String, ByVal prefijo As String, ByVal extControl As String, ByVal bancoId As Integer, ByVal banco() As String, ByVal ds As DataSet, ByRef dsResumen As DataSet, ByRef dsDetalle As DataSet)
        Dim ahora As Date = Date.Now
        Dim fecha As String = ahora.ToString("yyyyMMdd")
        Dim carpeta As String = Path.Combine(ruta, prefijo & fecha)
        Directory.CreateDirectory(carpeta)
        Dim nombre As String = prefijo & ahora.ToString("yyyyMMddHHmmssfff")
        Dim llaves As New XmlDocument()
        llaves.XmlResolver = Nothing
        llaves.LoadXml(XmlKeys)
        Dim modulo As String = llaves.SelectSingleNode("RSAKeyValue/Modulus").InnerText

        dsResumen = New DataSet()
        Dim resumen As DataTable = dsResumen.Tables.Add("RESUMEN")
        resumen.Columns.Add("REGID", GetType(Integer))
        resumen.Columns.Add("RUTA")
        resumen.Columns.Add("ARCHIVO")
        resumen.Columns.Add("BANCOID", GetType(Integer))
        resumen.Columns.Add("TAMANO", GetType(Integer))
        dsDetalle = New DataSet()
        Dim detalle As DataTable = dsDetalle.Tables.Add("DETALLE")
        detalle.Columns.Add("REGID", GetType(Integer))
        detalle.Columns.Add("DOCUMENTOID", GetType(Long))
        detalle.Columns.Add("SECUENCIA")
        detalle.Columns.Add("CASHLETTER", GetType(Integer))
        detalle.Columns.Add("BUNDLE", GetType(Integer))
        detalle.Columns.Add("ITEM", GetType(Integer))
        detalle.Columns.Add("IMPORTE", GetType(Double))

        Dim registros, items, bundles, itemsBundle, imagenesBundle As Integer
        Dim importe, importeBundle As Long
        Using fs As New FileStream(Path.Combine(carpeta, nombre & ".payload"), FileMode.CreateNew)
            Escribe(fs, "0103P" & banco(0) & banco(1) & fecha & ahora.ToString("HHmm") & "N" & Texto(banco(2), 18) & Texto(banco(3), 18) & "AUS") : registros += 1
            Escribe(fs, "1001" & banco(0) & banco(1) & fecha & fecha & ahora.ToString("HHmm") & "IG" & ahora.ToString("HHmmss00") & Space(14) & Space(10)) : registros += 1
            Dim cierraBundle As Action = Sub()
                                             Escribe(fs, "70" & Numero(itemsBundle, 4) & Numero(importeBundle, 12) & Numero(importeBundle, 12) & Numero(imagenesBundle, 5))
                                             registros += 1
                                         End Sub
            For Each fila As DataRow In ds.Tables("DATOS").Rows
                If bundles = 0 OrElse CStr(fila("SUCURSAL")) = "S" Then
                    If bundles > 0 Then cierraBundle()
                    bundles += 1 : itemsBundle = 0 : importeBundle = 0 : imagenesBundle = 0
                    Escribe(fs, "2001" & banco(0) & banco(1) & fecha & fecha & Numero(bundles, 10) & Numero(bundles, 4) & "01" & banco(1)) : registros += 1
                End If

                Dim centavos As Long = CLng(Math.Round(CDbl(fila("IMPORTE")) * 100))
                Dim secuencia As String = CStr(fila("SECUENCIA"))
                Escribe(fs, "25" & Derecha(fila("C1"), 15) & " " & Derecha(fila("C3"), 9) & Derecha(fila("C4"), 20) & Numero(centavos, 10) & Texto(secuencia, 15) & "G 1Y00") : registros += 1
                For Each lado As String In New String() {"A", "R"}
                    Dim datos() As Byte = Imagen(fila, lado, modulo)
                    Escribe(fs, "501" & banco(1) & fecha & "0000" & Numero(datos.Length, 7) & IIf(lado = "A", "0", "1") & "000" & Space(2) & "00000" & Space(14) & "0")
                    Escribe(fs, "52" & banco(1) & fecha & "01" & Texto(secuencia, 15) & Space(48) & "0" & "0000000000000000" & "0000" & "00000" & Numero(datos.Length, 7), datos)
                    registros += 2 : imagenesBundle += 1
                Next
                items += 1 : itemsBundle += 1 : importe += centavos : importeBundle += centavos
                detalle.Rows.Add(1, fila("DOCUMENTOID"), secuencia, 1, bundles, items, centavos / 100)
            Next
            cierraBundle()
            Escribe(fs, "90" & Numero(bundles, 6) & Numero(items, 8) & Numero(importe, 14) & Numero(items * 2, 9) & Texto(banco(2), 18) & fecha)
            registros += 2
            Escribe(fs, "99" & Numero(1, 6) & Numero(registros, 8) & Numero(items, 8) & Numero(importe, 16))
            resumen.Rows.Add(1, carpeta, nombre & ".payload", bancoId, CInt(fs.Length))
        End Using
        File.WriteAllText(Path.Combine(carpeta, nombre & extControl), nombre & ".payload," & items & "," & importe & "," & fecha & ahora.ToString("HHmm") & vbCrLf)
    End Sub

    ''' <summary>
    ''' The front (A) or back (R) of an item, as the control reads it for its viewer, decrypted with
    ''' the Modulus of XmlKeys.
    ''' </summary>
    Private Function Imagen(ByVal fila As DataRow, ByVal lado As String, ByVal modulo As String) As Byte()
        Dim ruta As String = "\Remesa\" & CStr(fila("LOTE")).PadLeft(10, "0"c) & "\" & String.Format("{0:D20}", fila("DOCUMENTOID")) & lado
        Dim direccion As String = _proxy.RutaImagenRemesaURLCheck21(WsTicket, ProyectoID, _rutaFileServ, ruta, CStr(fila("FECHAP")))
        Dim cifrada() As Byte = _proxy.ContestaImagenRemesaURLCheck21(WsTicket, ProyectoID, direccion)
        Return New DigiPro.Criptografia.AES().Decrypt(cifrada, modulo.Substring(0, 32), modulo.Substring(0, 16), "")
    End Function

    ''' <summary>
    ''' Writes the length prefix, the record padded to 80 characters, and the image data after a
    ''' type 52 record.
    ''' </summary>
    Private Sub Escribe(ByVal fs As Stream, ByVal registro As String, Optional ByVal imagen() As Byte = Nothing)
        Dim datos() As Byte = _ebcdic.GetBytes(If(imagen Is Nothing, registro.PadRight(80), registro))
        Dim largo As Integer = datos.Length + If(imagen Is Nothing, 0, imagen.Length)
        fs.Write(New Byte() {CByte(largo >> 24 And 255), CByte(largo >> 16 And 255), CByte(largo >> 8 And 255), CByte(largo And 255)}, 0, 4)
        fs.Write(datos, 0, datos.Length)
        If imagen IsNot Nothing Then fs.Write(imagen, 0, imagen.Length)
    End Sub

    Private Shared Function Numero(ByVal valor As Long, ByVal largo As Integer) As String
        Return valor.ToString().PadLeft(largo, "0"c)
    End Function

    Private Shared Function Texto(ByVal valor As String, ByVal largo As Integer) As String
        Return Left(valor & Space(largo), largo)
    End Function

    ''' <summary>
    ''' The digits of a MICR field, right-justified and blank-filled.
    ''' </summary>
    Private Shared Function Derecha(ByVal valor As Object, ByVal largo As Integer) As String
        Return Right(Space(largo) & New String(CStr(valor).Where(Function(c) Char.IsDigit(c)).ToArray()), largo)
    End Function

End Class
