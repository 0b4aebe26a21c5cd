<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAsignarGrupos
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
        Me.panel_principal = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lv_grupo0 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbTitulo = New System.Windows.Forms.Label()
        Me.btnAsignar = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbNumAlumnos = New System.Windows.Forms.Label()
        Me.tbxAlumnos = New System.Windows.Forms.TextBox()
        Me.tbxAlumnos2 = New System.Windows.Forms.TextBox()
        Me.lbNumAlumnos2 = New System.Windows.Forms.Label()
        Me.labEspera = New System.Windows.Forms.Label()
        Me.chbAsignarPaquetes = New System.Windows.Forms.CheckBox()
        Me.chbUsarPaquetesAsignados = New System.Windows.Forms.CheckBox()
        Me.cbxCarreras = New System.Windows.Forms.ComboBox()
        Me.lbCarrera = New System.Windows.Forms.Label()
        Me.PanelResultado = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpIngresoInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.cbxNivel = New System.Windows.Forms.ComboBox()
        Me.cbxGeneracion = New System.Windows.Forms.ComboBox()
        Me.lbGeneracion = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.chbCambioJALVIVIO = New System.Windows.Forms.CheckBox()
        Me.chbCambioInterno = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbTipoAlumnos = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbxCiclos = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbxPeriodos = New System.Windows.Forms.ComboBox()
        Me.tlpConteo = New System.Windows.Forms.TableLayoutPanel()
        Me.panel_principal.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelResultado.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tlpIngresoInfo.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.tlpConteo.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_principal
        '
        Me.panel_principal.AutoScroll = True
        Me.panel_principal.BackColor = System.Drawing.Color.White
        Me.panel_principal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panel_principal.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.Outset
        Me.panel_principal.ColumnCount = 3
        Me.panel_principal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33332!))
        Me.panel_principal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.panel_principal.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.panel_principal.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.panel_principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_principal.Location = New System.Drawing.Point(0, 0)
        Me.panel_principal.Margin = New System.Windows.Forms.Padding(6)
        Me.panel_principal.Name = "panel_principal"
        Me.panel_principal.Padding = New System.Windows.Forms.Padding(10, 1, 10, 1)
        Me.panel_principal.RowCount = 2
        Me.panel_principal.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panel_principal.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panel_principal.Size = New System.Drawing.Size(1230, 428)
        Me.panel_principal.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lv_grupo0, 0, 1)
        Me.TableLayoutPanel1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(27, 7)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(15, 4, 3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(375, 154)
        Me.TableLayoutPanel1.TabIndex = 3
        Me.TableLayoutPanel1.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Margin = New System.Windows.Forms.Padding(5, 5, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(367, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lv_grupo0
        '
        Me.lv_grupo0.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.lv_grupo0.AutoArrange = False
        Me.lv_grupo0.BackColor = System.Drawing.Color.White
        Me.lv_grupo0.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4})
        Me.lv_grupo0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lv_grupo0.ForeColor = System.Drawing.Color.Black
        Me.lv_grupo0.FullRowSelect = True
        Me.lv_grupo0.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_grupo0.HideSelection = False
        Me.lv_grupo0.LabelWrap = False
        Me.lv_grupo0.Location = New System.Drawing.Point(3, 30)
        Me.lv_grupo0.Margin = New System.Windows.Forms.Padding(3, 5, 3, 3)
        Me.lv_grupo0.MultiSelect = False
        Me.lv_grupo0.Name = "lv_grupo0"
        Me.lv_grupo0.Size = New System.Drawing.Size(369, 120)
        Me.lv_grupo0.TabIndex = 0
        Me.lv_grupo0.UseCompatibleStateImageBehavior = False
        Me.lv_grupo0.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "No."
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Paquete"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Alumno"
        Me.ColumnHeader4.Width = 210
        '
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.AutoSize = True
        Me.lbTitulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbTitulo.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTitulo.ForeColor = System.Drawing.Color.Black
        Me.lbTitulo.Location = New System.Drawing.Point(6, 14)
        Me.lbTitulo.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(1224, 22)
        Me.lbTitulo.TabIndex = 250
        Me.lbTitulo.Text = "ASIGNACIÓN DE PAQUETES"
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAsignar
        '
        Me.btnAsignar.BackColor = System.Drawing.Color.White
        Me.btnAsignar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAsignar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAsignar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAsignar.ForeColor = System.Drawing.Color.Blue
        Me.btnAsignar.Location = New System.Drawing.Point(987, 3)
        Me.btnAsignar.Margin = New System.Windows.Forms.Padding(20, 3, 3, 3)
        Me.btnAsignar.Name = "btnAsignar"
        Me.btnAsignar.Size = New System.Drawing.Size(240, 25)
        Me.btnAsignar.TabIndex = 4
        Me.btnAsignar.Text = "Asigna Grupos"
        Me.btnAsignar.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(802, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Nivel:"
        '
        'lbNumAlumnos
        '
        Me.lbNumAlumnos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNumAlumnos.AutoSize = True
        Me.lbNumAlumnos.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbNumAlumnos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbNumAlumnos.ForeColor = System.Drawing.Color.Black
        Me.lbNumAlumnos.Location = New System.Drawing.Point(3, 2)
        Me.lbNumAlumnos.Name = "lbNumAlumnos"
        Me.lbNumAlumnos.Size = New System.Drawing.Size(64, 15)
        Me.lbNumAlumnos.TabIndex = 0
        Me.lbNumAlumnos.Text = "Alumnos"
        Me.lbNumAlumnos.Visible = False
        '
        'tbxAlumnos
        '
        Me.tbxAlumnos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxAlumnos.BackColor = System.Drawing.Color.White
        Me.tbxAlumnos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbxAlumnos.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxAlumnos.ForeColor = System.Drawing.Color.Blue
        Me.tbxAlumnos.Location = New System.Drawing.Point(72, 2)
        Me.tbxAlumnos.Margin = New System.Windows.Forms.Padding(2)
        Me.tbxAlumnos.MaxLength = 6
        Me.tbxAlumnos.Name = "tbxAlumnos"
        Me.tbxAlumnos.ReadOnly = True
        Me.tbxAlumnos.Size = New System.Drawing.Size(46, 16)
        Me.tbxAlumnos.TabIndex = 0
        Me.tbxAlumnos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbxAlumnos.Visible = False
        Me.tbxAlumnos.WordWrap = False
        '
        'tbxAlumnos2
        '
        Me.tbxAlumnos2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxAlumnos2.BackColor = System.Drawing.Color.White
        Me.tbxAlumnos2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbxAlumnos2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxAlumnos2.ForeColor = System.Drawing.Color.Black
        Me.tbxAlumnos2.Location = New System.Drawing.Point(152, 2)
        Me.tbxAlumnos2.Margin = New System.Windows.Forms.Padding(2)
        Me.tbxAlumnos2.MaxLength = 6
        Me.tbxAlumnos2.Name = "tbxAlumnos2"
        Me.tbxAlumnos2.ReadOnly = True
        Me.tbxAlumnos2.Size = New System.Drawing.Size(46, 16)
        Me.tbxAlumnos2.TabIndex = 0
        Me.tbxAlumnos2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tbxAlumnos2.Visible = False
        Me.tbxAlumnos2.WordWrap = False
        '
        'lbNumAlumnos2
        '
        Me.lbNumAlumnos2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbNumAlumnos2.AutoSize = True
        Me.lbNumAlumnos2.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbNumAlumnos2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbNumAlumnos2.ForeColor = System.Drawing.Color.Black
        Me.lbNumAlumnos2.Location = New System.Drawing.Point(123, 2)
        Me.lbNumAlumnos2.Name = "lbNumAlumnos2"
        Me.lbNumAlumnos2.Size = New System.Drawing.Size(24, 15)
        Me.lbNumAlumnos2.TabIndex = 0
        Me.lbNumAlumnos2.Text = "de"
        Me.lbNumAlumnos2.Visible = False
        '
        'labEspera
        '
        Me.labEspera.BackColor = System.Drawing.Color.WhiteSmoke
        Me.labEspera.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEspera.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labEspera.Location = New System.Drawing.Point(0, 0)
        Me.labEspera.Margin = New System.Windows.Forms.Padding(6, 0, 6, 0)
        Me.labEspera.Name = "labEspera"
        Me.labEspera.Size = New System.Drawing.Size(1230, 428)
        Me.labEspera.TabIndex = 0
        Me.labEspera.Text = "espere un momento, generando horarios ..."
        Me.labEspera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.labEspera.Visible = False
        '
        'chbAsignarPaquetes
        '
        Me.chbAsignarPaquetes.AutoSize = True
        Me.chbAsignarPaquetes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chbAsignarPaquetes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chbAsignarPaquetes.ForeColor = System.Drawing.Color.Black
        Me.chbAsignarPaquetes.Location = New System.Drawing.Point(971, 3)
        Me.chbAsignarPaquetes.Name = "chbAsignarPaquetes"
        Me.chbAsignarPaquetes.Size = New System.Drawing.Size(124, 49)
        Me.chbAsignarPaquetes.TabIndex = 0
        Me.chbAsignarPaquetes.Text = "Asignar No. Paquetes"
        Me.chbAsignarPaquetes.UseVisualStyleBackColor = True
        '
        'chbUsarPaquetesAsignados
        '
        Me.chbUsarPaquetesAsignados.AutoSize = True
        Me.chbUsarPaquetesAsignados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chbUsarPaquetesAsignados.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chbUsarPaquetesAsignados.ForeColor = System.Drawing.Color.Black
        Me.chbUsarPaquetesAsignados.Location = New System.Drawing.Point(1101, 3)
        Me.chbUsarPaquetesAsignados.Name = "chbUsarPaquetesAsignados"
        Me.chbUsarPaquetesAsignados.Size = New System.Drawing.Size(126, 49)
        Me.chbUsarPaquetesAsignados.TabIndex = 0
        Me.chbUsarPaquetesAsignados.Text = "Usar Paquetes Asignados"
        Me.chbUsarPaquetesAsignados.UseVisualStyleBackColor = True
        '
        'cbxCarreras
        '
        Me.cbxCarreras.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxCarreras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCarreras.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cbxCarreras.FormattingEnabled = True
        Me.cbxCarreras.Location = New System.Drawing.Point(63, 4)
        Me.cbxCarreras.Margin = New System.Windows.Forms.Padding(3, 3, 20, 3)
        Me.cbxCarreras.Name = "cbxCarreras"
        Me.cbxCarreras.Size = New System.Drawing.Size(479, 23)
        Me.cbxCarreras.TabIndex = 251
        '
        'lbCarrera
        '
        Me.lbCarrera.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbCarrera.AutoSize = True
        Me.lbCarrera.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbCarrera.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbCarrera.ForeColor = System.Drawing.Color.Navy
        Me.lbCarrera.Location = New System.Drawing.Point(3, 8)
        Me.lbCarrera.Name = "lbCarrera"
        Me.lbCarrera.Size = New System.Drawing.Size(54, 15)
        Me.lbCarrera.TabIndex = 252
        Me.lbCarrera.Text = "Carrera:"
        Me.lbCarrera.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelResultado
        '
        Me.PanelResultado.AutoScroll = True
        Me.PanelResultado.Controls.Add(Me.panel_principal)
        Me.PanelResultado.Controls.Add(Me.labEspera)
        Me.PanelResultado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelResultado.Location = New System.Drawing.Point(3, 183)
        Me.PanelResultado.Name = "PanelResultado"
        Me.PanelResultado.Size = New System.Drawing.Size(1230, 428)
        Me.PanelResultado.TabIndex = 253
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lbTitulo, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.tlpIngresoInfo, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PanelResultado, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.tlpConteo, 0, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(10, 11)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 5
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 61.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 31.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1236, 614)
        Me.TableLayoutPanel2.TabIndex = 254
        '
        'tlpIngresoInfo
        '
        Me.tlpIngresoInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpIngresoInfo.AutoSize = True
        Me.tlpIngresoInfo.ColumnCount = 7
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.0!))
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 12.0!))
        Me.tlpIngresoInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpIngresoInfo.Controls.Add(Me.cbxNivel, 5, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.cbxGeneracion, 3, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.lbGeneracion, 2, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.btnAsignar, 6, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.cbxCarreras, 1, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.Label5, 4, 0)
        Me.tlpIngresoInfo.Controls.Add(Me.lbCarrera, 0, 0)
        Me.tlpIngresoInfo.Location = New System.Drawing.Point(3, 53)
        Me.tlpIngresoInfo.Name = "tlpIngresoInfo"
        Me.tlpIngresoInfo.RowCount = 1
        Me.tlpIngresoInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpIngresoInfo.Size = New System.Drawing.Size(1230, 31)
        Me.tlpIngresoInfo.TabIndex = 0
        '
        'cbxNivel
        '
        Me.cbxNivel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxNivel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cbxNivel.FormattingEnabled = True
        Me.cbxNivel.Location = New System.Drawing.Point(845, 4)
        Me.cbxNivel.Margin = New System.Windows.Forms.Padding(3, 3, 20, 3)
        Me.cbxNivel.Name = "cbxNivel"
        Me.cbxNivel.Size = New System.Drawing.Size(102, 23)
        Me.cbxNivel.TabIndex = 256
        '
        'cbxGeneracion
        '
        Me.cbxGeneracion.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxGeneracion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGeneracion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cbxGeneracion.FormattingEnabled = True
        Me.cbxGeneracion.Location = New System.Drawing.Point(646, 4)
        Me.cbxGeneracion.Margin = New System.Windows.Forms.Padding(3, 3, 20, 3)
        Me.cbxGeneracion.Name = "cbxGeneracion"
        Me.cbxGeneracion.Size = New System.Drawing.Size(133, 23)
        Me.cbxGeneracion.TabIndex = 255
        '
        'lbGeneracion
        '
        Me.lbGeneracion.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbGeneracion.AutoSize = True
        Me.lbGeneracion.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbGeneracion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbGeneracion.ForeColor = System.Drawing.Color.Navy
        Me.lbGeneracion.Location = New System.Drawing.Point(565, 8)
        Me.lbGeneracion.Name = "lbGeneracion"
        Me.lbGeneracion.Size = New System.Drawing.Size(75, 15)
        Me.lbGeneracion.TabIndex = 255
        Me.lbGeneracion.Text = "Generación:"
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 10
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 56.53595!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 43.46405!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 131.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.chbCambioJALVIVIO, 6, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.chbCambioInterno, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label4, 7, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lbTipoAlumnos, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbxCiclos, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cbxPeriodos, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.chbAsignarPaquetes, 8, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.chbUsarPaquetesAsignados, 9, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 91)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(1230, 55)
        Me.TableLayoutPanel3.TabIndex = 255
        '
        'chbCambioJALVIVIO
        '
        Me.chbCambioJALVIVIO.AutoSize = True
        Me.chbCambioJALVIVIO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chbCambioJALVIVIO.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chbCambioJALVIVIO.ForeColor = System.Drawing.Color.Black
        Me.chbCambioJALVIVIO.Location = New System.Drawing.Point(771, 3)
        Me.chbCambioJALVIVIO.Name = "chbCambioJALVIVIO"
        Me.chbCambioJALVIVIO.Size = New System.Drawing.Size(124, 49)
        Me.chbCambioJALVIVIO.TabIndex = 256
        Me.chbCambioJALVIVIO.Text = "Cambio de carrera JALVIVIO"
        Me.chbCambioJALVIVIO.UseVisualStyleBackColor = True
        '
        'chbCambioInterno
        '
        Me.chbCambioInterno.AutoSize = True
        Me.chbCambioInterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chbCambioInterno.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.chbCambioInterno.ForeColor = System.Drawing.Color.Black
        Me.chbCambioInterno.Location = New System.Drawing.Point(641, 3)
        Me.chbCambioInterno.Name = "chbCambioInterno"
        Me.chbCambioInterno.Size = New System.Drawing.Size(124, 49)
        Me.chbCambioInterno.TabIndex = 255
        Me.chbCambioInterno.Text = "Cambio de carrera Interno"
        Me.chbCambioInterno.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(901, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 254
        Me.Label4.Text = "Paquetes:"
        '
        'lbTipoAlumnos
        '
        Me.lbTipoAlumnos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTipoAlumnos.AutoSize = True
        Me.lbTipoAlumnos.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lbTipoAlumnos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbTipoAlumnos.ForeColor = System.Drawing.Color.Navy
        Me.lbTipoAlumnos.Location = New System.Drawing.Point(538, 20)
        Me.lbTipoAlumnos.Name = "lbTipoAlumnos"
        Me.lbTipoAlumnos.Size = New System.Drawing.Size(97, 15)
        Me.lbTipoAlumnos.TabIndex = 253
        Me.lbTipoAlumnos.Text = "Tipo de ingreso:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ciclo escolar:"
        '
        'cbxCiclos
        '
        Me.cbxCiclos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxCiclos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCiclos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cbxCiclos.FormattingEnabled = True
        Me.cbxCiclos.Location = New System.Drawing.Point(93, 16)
        Me.cbxCiclos.Margin = New System.Windows.Forms.Padding(3, 3, 20, 3)
        Me.cbxCiclos.Name = "cbxCiclos"
        Me.cbxCiclos.Size = New System.Drawing.Size(195, 23)
        Me.cbxCiclos.TabIndex = 252
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(311, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 15)
        Me.Label3.TabIndex = 253
        Me.Label3.Text = "Periodo:"
        '
        'cbxPeriodos
        '
        Me.cbxPeriodos.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbxPeriodos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPeriodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.cbxPeriodos.FormattingEnabled = True
        Me.cbxPeriodos.Location = New System.Drawing.Point(371, 16)
        Me.cbxPeriodos.Margin = New System.Windows.Forms.Padding(3, 3, 20, 3)
        Me.cbxPeriodos.Name = "cbxPeriodos"
        Me.cbxPeriodos.Size = New System.Drawing.Size(144, 23)
        Me.cbxPeriodos.TabIndex = 254
        '
        'tlpConteo
        '
        Me.tlpConteo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpConteo.AutoSize = True
        Me.tlpConteo.ColumnCount = 5
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpConteo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpConteo.Controls.Add(Me.tbxAlumnos, 1, 0)
        Me.tlpConteo.Controls.Add(Me.lbNumAlumnos2, 2, 0)
        Me.tlpConteo.Controls.Add(Me.tbxAlumnos2, 3, 0)
        Me.tlpConteo.Controls.Add(Me.lbNumAlumnos, 0, 0)
        Me.tlpConteo.Location = New System.Drawing.Point(3, 154)
        Me.tlpConteo.Name = "tlpConteo"
        Me.tlpConteo.RowCount = 1
        Me.tlpConteo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpConteo.Size = New System.Drawing.Size(1230, 20)
        Me.tlpConteo.TabIndex = 254
        '
        'FAsignarGrupos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1256, 636)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FAsignarGrupos"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ASIGNACIÓN DE PAQUETES"
        Me.panel_principal.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelResultado.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tlpIngresoInfo.ResumeLayout(False)
        Me.tlpIngresoInfo.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.tlpConteo.ResumeLayout(False)
        Me.tlpConteo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panel_principal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents btnAsignar As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lv_grupo0 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbNumAlumnos As System.Windows.Forms.Label
    Friend WithEvents tbxAlumnos As System.Windows.Forms.TextBox
    Friend WithEvents tbxAlumnos2 As System.Windows.Forms.TextBox
    Friend WithEvents lbNumAlumnos2 As System.Windows.Forms.Label
    Friend WithEvents labEspera As System.Windows.Forms.Label
    Friend WithEvents chbAsignarPaquetes As System.Windows.Forms.CheckBox
    Friend WithEvents chbUsarPaquetesAsignados As System.Windows.Forms.CheckBox
    Friend WithEvents cbxCarreras As System.Windows.Forms.ComboBox
    Friend WithEvents lbCarrera As System.Windows.Forms.Label
    Friend WithEvents PanelResultado As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpIngresoInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tlpConteo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxCiclos As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxPeriodos As System.Windows.Forms.ComboBox
    Friend WithEvents lbTipoAlumnos As System.Windows.Forms.Label
    Friend WithEvents cbxGeneracion As System.Windows.Forms.ComboBox
    Friend WithEvents lbGeneracion As System.Windows.Forms.Label
    Friend WithEvents cbxNivel As System.Windows.Forms.ComboBox
    Friend WithEvents chbCambioJALVIVIO As CheckBox
    Friend WithEvents chbCambioInterno As CheckBox
    Friend WithEvents Label4 As Label
End Class
