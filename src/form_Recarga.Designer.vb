<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_Recarga
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_Recarga))
        Me.tbcRecarga = New System.Windows.Forms.TabControl()
        Me.tabVentas = New System.Windows.Forms.TabPage()
        Me.dtpVenHora = New System.Windows.Forms.DateTimePicker()
        Me.txbVenDN = New System.Windows.Forms.MaskedTextBox()
        Me.lblVenDN = New System.Windows.Forms.Label()
        Me.lblVenHora = New System.Windows.Forms.Label()
        Me.dgvVenRecargas = New System.Windows.Forms.DataGridView()
        Me.dtpVenFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblVenFecha = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabRecarga = New System.Windows.Forms.TabPage()
        Me.txbRecConfirmacion = New System.Windows.Forms.MaskedTextBox()
        Me.txbRecTelefono = New System.Windows.Forms.MaskedTextBox()
        Me.btnActualizarSaldo = New System.Windows.Forms.Button()
        Me.txbSaldo = New System.Windows.Forms.TextBox()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.btnRecRecargar = New System.Windows.Forms.Button()
        Me.lblRecConfirmacion = New System.Windows.Forms.Label()
        Me.lblRecTelefono = New System.Windows.Forms.Label()
        Me.lblSigno = New System.Windows.Forms.Label()
        Me.cbxRecMonto = New System.Windows.Forms.ComboBox()
        Me.lblRecMonto = New System.Windows.Forms.Label()
        Me.cbxRecCompania = New System.Windows.Forms.ComboBox()
        Me.lblRecCompania = New System.Windows.Forms.Label()
        Me.btnVenListar = New System.Windows.Forms.Button()
        Me.tbcRecarga.SuspendLayout()
        Me.tabVentas.SuspendLayout()
        CType(Me.dgvVenRecargas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRecarga.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcRecarga
        '
        Me.tbcRecarga.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.tbcRecarga.Controls.Add(Me.tabRecarga)
        Me.tbcRecarga.Controls.Add(Me.tabVentas)
        Me.tbcRecarga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcRecarga.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.tbcRecarga.Font = New System.Drawing.Font("Lucida Sans Unicode", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcRecarga.ItemSize = New System.Drawing.Size(198, 115)
        Me.tbcRecarga.Location = New System.Drawing.Point(0, 0)
        Me.tbcRecarga.Multiline = True
        Me.tbcRecarga.Name = "tbcRecarga"
        Me.tbcRecarga.SelectedIndex = 0
        Me.tbcRecarga.Size = New System.Drawing.Size(671, 401)
        Me.tbcRecarga.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tbcRecarga.TabIndex = 0
        '
        'tabVentas
        '
        Me.tabVentas.BackColor = System.Drawing.Color.SteelBlue
        Me.tabVentas.Controls.Add(Me.dtpVenHora)
        Me.tabVentas.Controls.Add(Me.txbVenDN)
        Me.tabVentas.Controls.Add(Me.lblVenDN)
        Me.tabVentas.Controls.Add(Me.lblVenHora)
        Me.tabVentas.Controls.Add(Me.dgvVenRecargas)
        Me.tabVentas.Controls.Add(Me.dtpVenFecha)
        Me.tabVentas.Controls.Add(Me.lblVenFecha)
        Me.tabVentas.Controls.Add(Me.btnVenListar)
        Me.tabVentas.Location = New System.Drawing.Point(119, 4)
        Me.tabVentas.Name = "tabVentas"
        Me.tabVentas.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVentas.Size = New System.Drawing.Size(548, 393)
        Me.tabVentas.TabIndex = 1
        Me.tabVentas.Text = "Ventas"
        '
        'dtpVenHora
        '
        Me.dtpVenHora.CalendarFont = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpVenHora.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpVenHora.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpVenHora.Location = New System.Drawing.Point(211, 14)
        Me.dtpVenHora.Name = "dtpVenHora"
        Me.dtpVenHora.ShowCheckBox = True
        Me.dtpVenHora.ShowUpDown = True
        Me.dtpVenHora.Size = New System.Drawing.Size(89, 27)
        Me.dtpVenHora.TabIndex = 8
        '
        'txbVenDN
        '
        Me.txbVenDN.AllowPromptAsInput = False
        Me.txbVenDN.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txbVenDN.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbVenDN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txbVenDN.HidePromptOnLeave = True
        Me.txbVenDN.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Insert
        Me.txbVenDN.Location = New System.Drawing.Point(340, 13)
        Me.txbVenDN.Mask = "000-000-0000"
        Me.txbVenDN.Name = "txbVenDN"
        Me.txbVenDN.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txbVenDN.Size = New System.Drawing.Size(98, 27)
        Me.txbVenDN.TabIndex = 7
        Me.txbVenDN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbVenDN.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lblVenDN
        '
        Me.lblVenDN.AutoSize = True
        Me.lblVenDN.BackColor = System.Drawing.Color.Transparent
        Me.lblVenDN.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVenDN.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblVenDN.Location = New System.Drawing.Point(306, 21)
        Me.lblVenDN.Name = "lblVenDN"
        Me.lblVenDN.Size = New System.Drawing.Size(28, 16)
        Me.lblVenDN.TabIndex = 6
        Me.lblVenDN.Text = "DN"
        '
        'lblVenHora
        '
        Me.lblVenHora.AutoSize = True
        Me.lblVenHora.BackColor = System.Drawing.Color.Transparent
        Me.lblVenHora.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVenHora.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblVenHora.Location = New System.Drawing.Point(167, 21)
        Me.lblVenHora.Name = "lblVenHora"
        Me.lblVenHora.Size = New System.Drawing.Size(38, 16)
        Me.lblVenHora.TabIndex = 4
        Me.lblVenHora.Text = "Hora"
        '
        'dgvVenRecargas
        '
        Me.dgvVenRecargas.AllowUserToAddRows = False
        Me.dgvVenRecargas.AllowUserToDeleteRows = False
        Me.dgvVenRecargas.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvVenRecargas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvVenRecargas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvVenRecargas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVenRecargas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvVenRecargas.Location = New System.Drawing.Point(3, 49)
        Me.dgvVenRecargas.Name = "dgvVenRecargas"
        Me.dgvVenRecargas.ReadOnly = True
        Me.dgvVenRecargas.RowHeadersVisible = False
        Me.dgvVenRecargas.RowTemplate.Height = 30
        Me.dgvVenRecargas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVenRecargas.Size = New System.Drawing.Size(542, 341)
        Me.dgvVenRecargas.TabIndex = 3
        '
        'dtpVenFecha
        '
        Me.dtpVenFecha.CalendarFont = New System.Drawing.Font("Lucida Sans Unicode", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpVenFecha.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpVenFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVenFecha.Location = New System.Drawing.Point(56, 14)
        Me.dtpVenFecha.MaxDate = New Date(2036, 12, 31, 0, 0, 0, 0)
        Me.dtpVenFecha.MinDate = New Date(2016, 1, 1, 0, 0, 0, 0)
        Me.dtpVenFecha.Name = "dtpVenFecha"
        Me.dtpVenFecha.Size = New System.Drawing.Size(105, 27)
        Me.dtpVenFecha.TabIndex = 1
        Me.dtpVenFecha.Value = New Date(2016, 1, 1, 0, 0, 0, 0)
        '
        'lblVenFecha
        '
        Me.lblVenFecha.AutoSize = True
        Me.lblVenFecha.BackColor = System.Drawing.Color.Transparent
        Me.lblVenFecha.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVenFecha.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblVenFecha.Location = New System.Drawing.Point(6, 21)
        Me.lblVenFecha.Name = "lblVenFecha"
        Me.lblVenFecha.Size = New System.Drawing.Size(44, 16)
        Me.lblVenFecha.TabIndex = 0
        Me.lblVenFecha.Text = "Fecha"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'tabRecarga
        '
        Me.tabRecarga.BackColor = System.Drawing.Color.SteelBlue
        Me.tabRecarga.BackgroundImage = My.Resources.Resources.pattern2
        Me.tabRecarga.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tabRecarga.Controls.Add(Me.txbRecConfirmacion)
        Me.tabRecarga.Controls.Add(Me.txbRecTelefono)
        Me.tabRecarga.Controls.Add(Me.btnActualizarSaldo)
        Me.tabRecarga.Controls.Add(Me.txbSaldo)
        Me.tabRecarga.Controls.Add(Me.lblSaldo)
        Me.tabRecarga.Controls.Add(Me.btnRecRecargar)
        Me.tabRecarga.Controls.Add(Me.lblRecConfirmacion)
        Me.tabRecarga.Controls.Add(Me.lblRecTelefono)
        Me.tabRecarga.Controls.Add(Me.lblSigno)
        Me.tabRecarga.Controls.Add(Me.cbxRecMonto)
        Me.tabRecarga.Controls.Add(Me.lblRecMonto)
        Me.tabRecarga.Controls.Add(Me.cbxRecCompania)
        Me.tabRecarga.Controls.Add(Me.lblRecCompania)
        Me.tabRecarga.ForeColor = System.Drawing.SystemColors.Window
        Me.tabRecarga.Location = New System.Drawing.Point(119, 4)
        Me.tabRecarga.Name = "tabRecarga"
        Me.tabRecarga.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRecarga.Size = New System.Drawing.Size(548, 393)
        Me.tabRecarga.TabIndex = 0
        Me.tabRecarga.Text = "Recargas"
        '
        'txbRecConfirmacion
        '
        Me.txbRecConfirmacion.AllowPromptAsInput = False
        Me.txbRecConfirmacion.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txbRecConfirmacion.Font = New System.Drawing.Font("Lucida Sans Unicode", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbRecConfirmacion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txbRecConfirmacion.HidePromptOnLeave = True
        Me.txbRecConfirmacion.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Insert
        Me.txbRecConfirmacion.Location = New System.Drawing.Point(231, 229)
        Me.txbRecConfirmacion.Mask = "000-000-0000"
        Me.txbRecConfirmacion.Name = "txbRecConfirmacion"
        Me.txbRecConfirmacion.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txbRecConfirmacion.Size = New System.Drawing.Size(267, 37)
        Me.txbRecConfirmacion.TabIndex = 5
        Me.txbRecConfirmacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbRecConfirmacion.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txbRecTelefono
        '
        Me.txbRecTelefono.AllowPromptAsInput = False
        Me.txbRecTelefono.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txbRecTelefono.Font = New System.Drawing.Font("Lucida Sans Unicode", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbRecTelefono.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txbRecTelefono.HidePromptOnLeave = True
        Me.txbRecTelefono.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txbRecTelefono.Location = New System.Drawing.Point(231, 186)
        Me.txbRecTelefono.Mask = "000-000-0000"
        Me.txbRecTelefono.Name = "txbRecTelefono"
        Me.txbRecTelefono.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txbRecTelefono.Size = New System.Drawing.Size(267, 37)
        Me.txbRecTelefono.TabIndex = 4
        Me.txbRecTelefono.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txbRecTelefono.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'btnActualizarSaldo
        '
        Me.btnActualizarSaldo.BackColor = System.Drawing.Color.LightGray
        Me.btnActualizarSaldo.BackgroundImage = My.Resources.Resources.refresh_small
        Me.btnActualizarSaldo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnActualizarSaldo.Font = New System.Drawing.Font("Lucida Sans Unicode", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActualizarSaldo.ImageKey = "(ninguno)"
        Me.btnActualizarSaldo.Location = New System.Drawing.Point(467, 25)
        Me.btnActualizarSaldo.Margin = New System.Windows.Forms.Padding(0)
        Me.btnActualizarSaldo.Name = "btnActualizarSaldo"
        Me.btnActualizarSaldo.Size = New System.Drawing.Size(31, 29)
        Me.btnActualizarSaldo.TabIndex = 13
        Me.btnActualizarSaldo.UseVisualStyleBackColor = False
        '
        'txbSaldo
        '
        Me.txbSaldo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.txbSaldo.Font = New System.Drawing.Font("Lucida Sans Typewriter", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txbSaldo.Location = New System.Drawing.Point(350, 26)
        Me.txbSaldo.MaxLength = 10
        Me.txbSaldo.Name = "txbSaldo"
        Me.txbSaldo.ReadOnly = True
        Me.txbSaldo.Size = New System.Drawing.Size(114, 26)
        Me.txbSaldo.TabIndex = 12
        Me.txbSaldo.Text = "0"
        Me.txbSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSaldo
        '
        Me.lblSaldo.AutoSize = True
        Me.lblSaldo.BackColor = System.Drawing.Color.Transparent
        Me.lblSaldo.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblSaldo.Location = New System.Drawing.Point(216, 31)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(128, 16)
        Me.lblSaldo.TabIndex = 11
        Me.lblSaldo.Text = "Saldo disponible: $"
        '
        'btnRecRecargar
        '
        Me.btnRecRecargar.Enabled = False
        Me.btnRecRecargar.Font = New System.Drawing.Font("Lucida Sans Unicode", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRecRecargar.ForeColor = System.Drawing.SystemColors.ScrollBar
        Me.btnRecRecargar.Location = New System.Drawing.Point(174, 311)
        Me.btnRecRecargar.Name = "btnRecRecargar"
        Me.btnRecRecargar.Size = New System.Drawing.Size(170, 53)
        Me.btnRecRecargar.TabIndex = 6
        Me.btnRecRecargar.Text = "Recargar"
        Me.btnRecRecargar.UseVisualStyleBackColor = True
        '
        'lblRecConfirmacion
        '
        Me.lblRecConfirmacion.AutoSize = True
        Me.lblRecConfirmacion.BackColor = System.Drawing.Color.Transparent
        Me.lblRecConfirmacion.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecConfirmacion.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblRecConfirmacion.Location = New System.Drawing.Point(61, 234)
        Me.lblRecConfirmacion.Name = "lblRecConfirmacion"
        Me.lblRecConfirmacion.Size = New System.Drawing.Size(115, 20)
        Me.lblRecConfirmacion.TabIndex = 7
        Me.lblRecConfirmacion.Text = "Confirmación"
        '
        'lblRecTelefono
        '
        Me.lblRecTelefono.AutoSize = True
        Me.lblRecTelefono.BackColor = System.Drawing.Color.Transparent
        Me.lblRecTelefono.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecTelefono.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblRecTelefono.Location = New System.Drawing.Point(96, 191)
        Me.lblRecTelefono.Name = "lblRecTelefono"
        Me.lblRecTelefono.Size = New System.Drawing.Size(80, 20)
        Me.lblRecTelefono.TabIndex = 5
        Me.lblRecTelefono.Text = "Teléfono"
        '
        'lblSigno
        '
        Me.lblSigno.AutoSize = True
        Me.lblSigno.BackColor = System.Drawing.Color.Transparent
        Me.lblSigno.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSigno.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblSigno.Location = New System.Drawing.Point(366, 128)
        Me.lblSigno.Name = "lblSigno"
        Me.lblSigno.Size = New System.Drawing.Size(19, 20)
        Me.lblSigno.TabIndex = 4
        Me.lblSigno.Text = "$"
        '
        'cbxRecMonto
        '
        Me.cbxRecMonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRecMonto.DropDownWidth = 200
        Me.cbxRecMonto.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxRecMonto.FormattingEnabled = True
        Me.cbxRecMonto.Location = New System.Drawing.Point(387, 125)
        Me.cbxRecMonto.Name = "cbxRecMonto"
        Me.cbxRecMonto.Size = New System.Drawing.Size(111, 24)
        Me.cbxRecMonto.TabIndex = 3
        '
        'lblRecMonto
        '
        Me.lblRecMonto.AutoSize = True
        Me.lblRecMonto.BackColor = System.Drawing.Color.Transparent
        Me.lblRecMonto.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecMonto.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblRecMonto.Location = New System.Drawing.Point(296, 128)
        Me.lblRecMonto.Name = "lblRecMonto"
        Me.lblRecMonto.Size = New System.Drawing.Size(64, 20)
        Me.lblRecMonto.TabIndex = 2
        Me.lblRecMonto.Text = "Monto:"
        '
        'cbxRecCompania
        '
        Me.cbxRecCompania.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxRecCompania.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxRecCompania.FormattingEnabled = True
        Me.cbxRecCompania.Items.AddRange(New Object() {"Alo", "Cierto", "Iusacell/AT&T", "Maztiempo", "Movistar", "Nextel", "Telcel", "Telcel Datos", "Unefon", "Virgin"})
        Me.cbxRecCompania.Location = New System.Drawing.Point(231, 87)
        Me.cbxRecCompania.Name = "cbxRecCompania"
        Me.cbxRecCompania.Size = New System.Drawing.Size(267, 28)
        Me.cbxRecCompania.TabIndex = 1
        '
        'lblRecCompania
        '
        Me.lblRecCompania.AutoSize = True
        Me.lblRecCompania.BackColor = System.Drawing.Color.Transparent
        Me.lblRecCompania.Font = New System.Drawing.Font("Lucida Sans Unicode", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecCompania.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblRecCompania.Location = New System.Drawing.Point(88, 90)
        Me.lblRecCompania.Name = "lblRecCompania"
        Me.lblRecCompania.Size = New System.Drawing.Size(88, 20)
        Me.lblRecCompania.TabIndex = 0
        Me.lblRecCompania.Text = "Compañía"
        '
        'btnVenListar
        '
        Me.btnVenListar.Font = New System.Drawing.Font("Lucida Sans Unicode", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVenListar.Image = My.Resources.Resources.lista1
        Me.btnVenListar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVenListar.Location = New System.Drawing.Point(444, 12)
        Me.btnVenListar.Name = "btnVenListar"
        Me.btnVenListar.Size = New System.Drawing.Size(96, 30)
        Me.btnVenListar.TabIndex = 2
        Me.btnVenListar.Text = "Consulta"
        Me.btnVenListar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnVenListar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnVenListar.UseVisualStyleBackColor = True
        '
        'form_Recarga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 401)
        Me.Controls.Add(Me.tbcRecarga)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "form_Recarga"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DranoVik Desktop"
        Me.tbcRecarga.ResumeLayout(False)
        Me.tabVentas.ResumeLayout(False)
        Me.tabVentas.PerformLayout()
        CType(Me.dgvVenRecargas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecarga.ResumeLayout(False)
        Me.tabRecarga.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabRecarga As System.Windows.Forms.TabPage
    Friend WithEvents tabVentas As System.Windows.Forms.TabPage
    Friend WithEvents tbcRecarga As System.Windows.Forms.TabControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblRecCompania As System.Windows.Forms.Label
    Friend WithEvents cbxRecCompania As System.Windows.Forms.ComboBox
    Friend WithEvents lblRecMonto As System.Windows.Forms.Label
    Friend WithEvents lblSigno As System.Windows.Forms.Label
    Friend WithEvents cbxRecMonto As System.Windows.Forms.ComboBox
    Friend WithEvents lblRecTelefono As System.Windows.Forms.Label
    Friend WithEvents lblRecConfirmacion As System.Windows.Forms.Label
    Friend WithEvents btnRecRecargar As System.Windows.Forms.Button
    Friend WithEvents lblVenFecha As System.Windows.Forms.Label
    Friend WithEvents dtpVenFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnVenListar As System.Windows.Forms.Button
    Friend WithEvents dgvVenRecargas As System.Windows.Forms.DataGridView
    Friend WithEvents txbSaldo As System.Windows.Forms.TextBox
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents btnActualizarSaldo As System.Windows.Forms.Button
    Friend WithEvents lblVenHora As System.Windows.Forms.Label
    Friend WithEvents lblVenDN As System.Windows.Forms.Label
    Friend WithEvents txbVenDN As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txbRecTelefono As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txbRecConfirmacion As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dtpVenHora As System.Windows.Forms.DateTimePicker
End Class
