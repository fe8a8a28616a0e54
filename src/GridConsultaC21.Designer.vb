<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridConsultaC21
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents DgridCW As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents reload As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents sucursales As System.Windows.Forms.ComboBox
    Friend WithEvents Sistema As System.Windows.Forms.ComboBox
    Friend WithEvents Fhasta As System.Windows.Forms.DateTimePicker
    Friend WithEvents Fdesde As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents destino As System.Windows.Forms.Button
    Friend WithEvents destinoc21 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnTransmitir As System.Windows.Forms.Button
    Friend WithEvents Filtro As System.Windows.Forms.ComboBox
    Friend WithEvents btnBofa As System.Windows.Forms.Button
    Friend WithEvents CatDestinoC21 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotalDocs As System.Windows.Forms.TextBox
    Friend WithEvents txtImporteTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnWachovia As System.Windows.Forms.Button

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridConsultaC21))
        Me.Picture = New System.Windows.Forms.PictureBox
        Me.DgridCW = New System.Windows.Forms.DataGrid
        Me.destino = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CatDestinoC21 = New System.Windows.Forms.ComboBox
        Me.Filtro = New System.Windows.Forms.ComboBox
        Me.Sistema = New System.Windows.Forms.ComboBox
        Me.sucursales = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.reload = New System.Windows.Forms.Button
        Me.Fhasta = New System.Windows.Forms.DateTimePicker
        Me.Fdesde = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnWachovia = New System.Windows.Forms.Button
        Me.btnBofa = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnTransmitir = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.destinoc21 = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTotalDocs = New System.Windows.Forms.TextBox
        Me.txtImporteTotal = New System.Windows.Forms.TextBox
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DgridCW, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture
        '
        Me.Picture.BackColor = System.Drawing.Color.White
        Me.Picture.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture.Enabled = False
        Me.Picture.Image = CType(resources.GetObject("Picture.Image"), System.Drawing.Image)
        Me.Picture.Location = New System.Drawing.Point(3, 168)
        Me.Picture.Name = "Picture"
        Me.Picture.Size = New System.Drawing.Size(642, 226)
        Me.Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture.TabIndex = 0
        Me.Picture.TabStop = False
        '
        'DgridCW
        '
        Me.DgridCW.AllowNavigation = False
        Me.DgridCW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DgridCW.DataMember = ""
        Me.DgridCW.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DgridCW.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DgridCW.Location = New System.Drawing.Point(3, 398)
        Me.DgridCW.Name = "DgridCW"
        Me.DgridCW.RowHeadersVisible = False
        Me.DgridCW.RowHeaderWidth = 0
        Me.DgridCW.Size = New System.Drawing.Size(642, 148)
        Me.DgridCW.TabIndex = 0
        '
        'destino
        '
        Me.destino.BackColor = System.Drawing.Color.Gainsboro
        Me.destino.Enabled = False
        Me.destino.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.destino.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.destino.Image = CType(resources.GetObject("destino.Image"), System.Drawing.Image)
        Me.destino.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.destino.Location = New System.Drawing.Point(557, 362)
        Me.destino.Name = "destino"
        Me.destino.Size = New System.Drawing.Size(80, 24)
        Me.destino.TabIndex = 11
        Me.destino.Text = "Guardar"
        Me.destino.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.destino.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CatDestinoC21)
        Me.GroupBox1.Controls.Add(Me.Filtro)
        Me.GroupBox1.Controls.Add(Me.Sistema)
        Me.GroupBox1.Controls.Add(Me.sucursales)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.reload)
        Me.GroupBox1.Controls.Add(Me.Fhasta)
        Me.GroupBox1.Controls.Add(Me.Fdesde)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(331, 161)
        Me.GroupBox1.TabIndex = 77
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Datos de consulta :"
        '
        'CatDestinoC21
        '
        Me.CatDestinoC21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CatDestinoC21.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.CatDestinoC21.FormattingEnabled = True
        Me.CatDestinoC21.Items.AddRange(New Object() {"BOfA", "WELLS FARGO", "Todos"})
        Me.CatDestinoC21.Location = New System.Drawing.Point(6, 128)
        Me.CatDestinoC21.Name = "CatDestinoC21"
        Me.CatDestinoC21.Size = New System.Drawing.Size(130, 21)
        Me.CatDestinoC21.TabIndex = 5
        '
        'Filtro
        '
        Me.Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Filtro.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Filtro.Items.AddRange(New Object() {"", "Por Generar", "Por Transmitir", "Transmitido"})
        Me.Filtro.Location = New System.Drawing.Point(151, 128)
        Me.Filtro.Name = "Filtro"
        Me.Filtro.Size = New System.Drawing.Size(172, 21)
        Me.Filtro.TabIndex = 6
        '
        'Sistema
        '
        Me.Sistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Sistema.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Sistema.Items.AddRange(New Object() {"TANDEM", "AS"})
        Me.Sistema.Location = New System.Drawing.Point(6, 89)
        Me.Sistema.Name = "Sistema"
        Me.Sistema.Size = New System.Drawing.Size(130, 21)
        Me.Sistema.TabIndex = 3
        '
        'sucursales
        '
        Me.sucursales.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sucursales.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.sucursales.Items.AddRange(New Object() {"TODAS"})
        Me.sucursales.Location = New System.Drawing.Point(151, 89)
        Me.sucursales.Name = "sucursales"
        Me.sucursales.Size = New System.Drawing.Size(172, 21)
        Me.sucursales.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label8.Location = New System.Drawing.Point(151, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 13)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "Tipo de Consulta:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label5.Location = New System.Drawing.Point(6, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 100
        Me.Label5.Text = "Destino:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label4.Location = New System.Drawing.Point(151, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 13)
        Me.Label4.TabIndex = 99
        Me.Label4.Text = "Sucursal:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label1.Location = New System.Drawing.Point(6, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 98
        Me.Label1.Text = "Sistema:"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(6, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "Desde:"
        '
        'reload
        '
        Me.reload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.reload.ForeColor = System.Drawing.SystemColors.Control
        Me.reload.Image = CType(resources.GetObject("reload.Image"), System.Drawing.Image)
        Me.reload.Location = New System.Drawing.Point(221, 13)
        Me.reload.Name = "reload"
        Me.reload.Size = New System.Drawing.Size(68, 55)
        Me.reload.TabIndex = 7
        Me.reload.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.reload.UseVisualStyleBackColor = False
        '
        'Fhasta
        '
        Me.Fhasta.CalendarFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.Fhasta.CustomFormat = "dd/MMM/yyyy"
        Me.Fhasta.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Fhasta.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Fhasta.Location = New System.Drawing.Point(54, 41)
        Me.Fhasta.Name = "Fhasta"
        Me.Fhasta.Size = New System.Drawing.Size(115, 20)
        Me.Fhasta.TabIndex = 2
        '
        'Fdesde
        '
        Me.Fdesde.CalendarFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.Fdesde.CustomFormat = "dd/MMM/yyyy"
        Me.Fdesde.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Fdesde.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.Fdesde.Location = New System.Drawing.Point(54, 15)
        Me.Fdesde.Name = "Fdesde"
        Me.Fdesde.Size = New System.Drawing.Size(115, 20)
        Me.Fdesde.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(6, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 79
        Me.Label3.Text = "Hasta:"
        '
        'btnWachovia
        '
        Me.btnWachovia.BackColor = System.Drawing.SystemColors.Control
        Me.btnWachovia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWachovia.ForeColor = System.Drawing.SystemColors.Control
        Me.btnWachovia.Image = CType(resources.GetObject("btnWachovia.Image"), System.Drawing.Image)
        Me.btnWachovia.Location = New System.Drawing.Point(322, 550)
        Me.btnWachovia.Name = "btnWachovia"
        Me.btnWachovia.Size = New System.Drawing.Size(86, 69)
        Me.btnWachovia.TabIndex = 13
        Me.btnWachovia.UseVisualStyleBackColor = False
        '
        'btnBofa
        '
        Me.btnBofa.BackColor = System.Drawing.SystemColors.Control
        Me.btnBofa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBofa.ForeColor = System.Drawing.SystemColors.Control
        Me.btnBofa.Image = CType(resources.GetObject("btnBofa.Image"), System.Drawing.Image)
        Me.btnBofa.Location = New System.Drawing.Point(221, 552)
        Me.btnBofa.Name = "btnBofa"
        Me.btnBofa.Size = New System.Drawing.Size(85, 64)
        Me.btnBofa.TabIndex = 12
        Me.btnBofa.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnTransmitir)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.destinoc21)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(342, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(303, 161)
        Me.GroupBox2.TabIndex = 79
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Autorización :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Label2.Location = New System.Drawing.Point(9, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 98
        Me.Label2.Text = "Selecciona destino:"
        '
        'btnTransmitir
        '
        Me.btnTransmitir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTransmitir.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransmitir.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTransmitir.Image = CType(resources.GetObject("btnTransmitir.Image"), System.Drawing.Image)
        Me.btnTransmitir.Location = New System.Drawing.Point(140, 64)
        Me.btnTransmitir.Name = "btnTransmitir"
        Me.btnTransmitir.Size = New System.Drawing.Size(99, 55)
        Me.btnTransmitir.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.Control
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(64, 64)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 55)
        Me.Button1.TabIndex = 9
        '
        'destinoc21
        '
        Me.destinoc21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.destinoc21.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.destinoc21.Items.AddRange(New Object() {" ", "BOfA", "WELLS FARGO"})
        Me.destinoc21.Location = New System.Drawing.Point(127, 14)
        Me.destinoc21.Name = "destinoc21"
        Me.destinoc21.Size = New System.Drawing.Size(164, 21)
        Me.destinoc21.TabIndex = 8
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.Control
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(539, 554)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 61)
        Me.Button2.TabIndex = 15
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ForeColor = System.Drawing.SystemColors.Control
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(423, 552)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 64)
        Me.Button4.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 557)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(131, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Total de documentos:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 578)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "Importe Total:"
        '
        'txtTotalDocs
        '
        Me.txtTotalDocs.Location = New System.Drawing.Point(138, 553)
        Me.txtTotalDocs.Name = "txtTotalDocs"
        Me.txtTotalDocs.ReadOnly = True
        Me.txtTotalDocs.Size = New System.Drawing.Size(59, 20)
        Me.txtTotalDocs.TabIndex = 96
        '
        'txtImporteTotal
        '
        Me.txtImporteTotal.Location = New System.Drawing.Point(7, 599)
        Me.txtImporteTotal.Name = "txtImporteTotal"
        Me.txtImporteTotal.ReadOnly = True
        Me.txtImporteTotal.Size = New System.Drawing.Size(190, 20)
        Me.txtImporteTotal.TabIndex = 97
        '
        'GridConsultaC21
        '
        Me.Controls.Add(Me.txtImporteTotal)
        Me.Controls.Add(Me.txtTotalDocs)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnWachovia)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.destino)
        Me.Controls.Add(Me.DgridCW)
        Me.Controls.Add(Me.btnBofa)
        Me.Controls.Add(Me.Picture)
        Me.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.Name = "GridConsultaC21"
        Me.Size = New System.Drawing.Size(652, 627)
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DgridCW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
