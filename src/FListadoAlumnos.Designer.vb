<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FListadoAlumnos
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
        Me.lvAlumnos = New System.Windows.Forms.ListView()
        Me.chClave = New System.Windows.Forms.ColumnHeader()
        Me.chNombre = New System.Windows.Forms.ColumnHeader()
        Me.chCarrera = New System.Windows.Forms.ColumnHeader()
        Me.chPaquete = New System.Windows.Forms.ColumnHeader()
        Me.btnCambiar = New System.Windows.Forms.Button()
        Me.btnTerminar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvAlumnos
        '
        Me.lvAlumnos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvAlumnos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chClave, Me.chNombre, Me.chCarrera, Me.chPaquete})
        Me.lvAlumnos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.lvAlumnos.FullRowSelect = True
        Me.lvAlumnos.GridLines = True
        Me.lvAlumnos.HideSelection = False
        Me.lvAlumnos.Location = New System.Drawing.Point(12, 12)
        Me.lvAlumnos.MultiSelect = False
        Me.lvAlumnos.Name = "lvAlumnos"
        Me.lvAlumnos.Size = New System.Drawing.Size(560, 360)
        Me.lvAlumnos.TabIndex = 0
        Me.lvAlumnos.UseCompatibleStateImageBehavior = False
        Me.lvAlumnos.View = System.Windows.Forms.View.Details
        '
        'chClave
        '
        Me.chClave.Text = "Clave"
        Me.chClave.Width = 80
        '
        'chNombre
        '
        Me.chNombre.Text = "Alumno"
        Me.chNombre.Width = 240
        '
        'chCarrera
        '
        Me.chCarrera.Text = "Carrera"
        Me.chCarrera.Width = 160
        '
        'chPaquete
        '
        Me.chPaquete.Text = "Paquete"
        Me.chPaquete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.chPaquete.Width = 60
        '
        'btnCambiar
        '
        Me.btnCambiar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCambiar.BackColor = System.Drawing.Color.White
        Me.btnCambiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCambiar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCambiar.ForeColor = System.Drawing.Color.Blue
        Me.btnCambiar.Location = New System.Drawing.Point(12, 382)
        Me.btnCambiar.Name = "btnCambiar"
        Me.btnCambiar.Size = New System.Drawing.Size(169, 25)
        Me.btnCambiar.TabIndex = 1
        Me.btnCambiar.Text = "Cambiar paquete"
        Me.btnCambiar.UseVisualStyleBackColor = False
        '
        'btnTerminar
        '
        Me.btnTerminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTerminar.BackColor = System.Drawing.Color.White
        Me.btnTerminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTerminar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnTerminar.ForeColor = System.Drawing.Color.Green
        Me.btnTerminar.Location = New System.Drawing.Point(403, 382)
        Me.btnTerminar.Name = "btnTerminar"
        Me.btnTerminar.Size = New System.Drawing.Size(169, 25)
        Me.btnTerminar.TabIndex = 2
        Me.btnTerminar.Text = "Continuar"
        Me.btnTerminar.UseVisualStyleBackColor = False
        '
        'FListadoAlumnos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 419)
        Me.Controls.Add(Me.lvAlumnos)
        Me.Controls.Add(Me.btnCambiar)
        Me.Controls.Add(Me.btnTerminar)
        Me.MinimizeBox = False
        Me.Name = "FListadoAlumnos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modificación Manual de Paquetes"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvAlumnos As Windows.Forms.ListView
    Friend WithEvents chClave As Windows.Forms.ColumnHeader
    Friend WithEvents chNombre As Windows.Forms.ColumnHeader
    Friend WithEvents chCarrera As Windows.Forms.ColumnHeader
    Friend WithEvents chPaquete As Windows.Forms.ColumnHeader
    Friend WithEvents btnCambiar As Windows.Forms.Button
    Friend WithEvents btnTerminar As Windows.Forms.Button
End Class
