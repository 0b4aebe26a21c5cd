<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDatos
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
        Me.b_aceptar = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tb_no_paquetes = New System.Windows.Forms.TextBox()
        Me.b_calcular = New System.Windows.Forms.Button()
        Me.b_cancelar = New System.Windows.Forms.Button()
        Me.tb_cupo = New System.Windows.Forms.TextBox()
        Me.tb_generacion = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tb_rest = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tb_edif1 = New System.Windows.Forms.TextBox()
        Me.tb_edif2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'b_aceptar
        '
        Me.b_aceptar.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.b_aceptar.Location = New System.Drawing.Point(238, 150)
        Me.b_aceptar.Name = "b_aceptar"
        Me.b_aceptar.Size = New System.Drawing.Size(72, 31)
        Me.b_aceptar.TabIndex = 4
        Me.b_aceptar.Text = "Aceptar"
        Me.b_aceptar.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(117, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Cupo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(72, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "No. Paquetes:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(83, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Generación:"
        '
        'tb_no_paquetes
        '
        Me.tb_no_paquetes.BackColor = System.Drawing.Color.White
        Me.tb_no_paquetes.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_no_paquetes.ForeColor = System.Drawing.Color.Black
        Me.tb_no_paquetes.Location = New System.Drawing.Point(162, 74)
        Me.tb_no_paquetes.Name = "tb_no_paquetes"
        Me.tb_no_paquetes.Size = New System.Drawing.Size(51, 23)
        Me.tb_no_paquetes.TabIndex = 2
        '
        'b_calcular
        '
        Me.b_calcular.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.b_calcular.Location = New System.Drawing.Point(338, 74)
        Me.b_calcular.Name = "b_calcular"
        Me.b_calcular.Size = New System.Drawing.Size(66, 26)
        Me.b_calcular.TabIndex = 0
        Me.b_calcular.Text = "Calcular"
        Me.b_calcular.UseVisualStyleBackColor = True
        Me.b_calcular.Visible = False
        '
        'b_cancelar
        '
        Me.b_cancelar.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.b_cancelar.Location = New System.Drawing.Point(332, 150)
        Me.b_cancelar.Name = "b_cancelar"
        Me.b_cancelar.Size = New System.Drawing.Size(72, 31)
        Me.b_cancelar.TabIndex = 0
        Me.b_cancelar.TabStop = False
        Me.b_cancelar.Text = "Cancelar"
        Me.b_cancelar.UseVisualStyleBackColor = True
        '
        'tb_cupo
        '
        Me.tb_cupo.BackColor = System.Drawing.Color.White
        Me.tb_cupo.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_cupo.ForeColor = System.Drawing.Color.Black
        Me.tb_cupo.Location = New System.Drawing.Point(162, 34)
        Me.tb_cupo.Name = "tb_cupo"
        Me.tb_cupo.Size = New System.Drawing.Size(51, 23)
        Me.tb_cupo.TabIndex = 1
        '
        'tb_generacion
        '
        Me.tb_generacion.BackColor = System.Drawing.Color.White
        Me.tb_generacion.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_generacion.ForeColor = System.Drawing.Color.Black
        Me.tb_generacion.Location = New System.Drawing.Point(162, 115)
        Me.tb_generacion.Name = "tb_generacion"
        Me.tb_generacion.Size = New System.Drawing.Size(51, 23)
        Me.tb_generacion.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(40, 158)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Taller Restauracion:"
        Me.Label5.Visible = False
        '
        'tb_rest
        '
        Me.tb_rest.BackColor = System.Drawing.Color.White
        Me.tb_rest.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_rest.ForeColor = System.Drawing.Color.Black
        Me.tb_rest.Location = New System.Drawing.Point(162, 154)
        Me.tb_rest.Name = "tb_rest"
        Me.tb_rest.Size = New System.Drawing.Size(51, 23)
        Me.tb_rest.TabIndex = 4
        Me.tb_rest.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(40, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Talleres Edificacion:"
        Me.Label4.Visible = False
        '
        'tb_edif1
        '
        Me.tb_edif1.BackColor = System.Drawing.Color.White
        Me.tb_edif1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_edif1.ForeColor = System.Drawing.Color.Black
        Me.tb_edif1.Location = New System.Drawing.Point(162, 188)
        Me.tb_edif1.Name = "tb_edif1"
        Me.tb_edif1.Size = New System.Drawing.Size(51, 23)
        Me.tb_edif1.TabIndex = 5
        Me.tb_edif1.Visible = False
        '
        'tb_edif2
        '
        Me.tb_edif2.BackColor = System.Drawing.Color.White
        Me.tb_edif2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.tb_edif2.ForeColor = System.Drawing.Color.Black
        Me.tb_edif2.Location = New System.Drawing.Point(238, 189)
        Me.tb_edif2.Name = "tb_edif2"
        Me.tb_edif2.Size = New System.Drawing.Size(51, 23)
        Me.tb_edif2.TabIndex = 6
        Me.tb_edif2.Visible = False
        '
        'FDatos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(416, 226)
        Me.Controls.Add(Me.tb_cupo)
        Me.Controls.Add(Me.tb_edif2)
        Me.Controls.Add(Me.tb_edif1)
        Me.Controls.Add(Me.tb_rest)
        Me.Controls.Add(Me.tb_generacion)
        Me.Controls.Add(Me.tb_no_paquetes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.b_calcular)
        Me.Controls.Add(Me.b_cancelar)
        Me.Controls.Add(Me.b_aceptar)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDatos"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Datos Necesarios Asignación  de Grupos"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents b_aceptar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tb_no_paquetes As System.Windows.Forms.TextBox
    Friend WithEvents b_calcular As System.Windows.Forms.Button
    Friend WithEvents b_cancelar As System.Windows.Forms.Button
    Friend WithEvents tb_cupo As System.Windows.Forms.TextBox
    Friend WithEvents tb_generacion As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tb_rest As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tb_edif1 As System.Windows.Forms.TextBox
    Friend WithEvents tb_edif2 As System.Windows.Forms.TextBox
End Class
