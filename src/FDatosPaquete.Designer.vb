<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDatosPaquete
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
        Me.lbClave = New System.Windows.Forms.Label()
        Me.tbxClave = New System.Windows.Forms.TextBox()
        Me.lbCapacidad = New System.Windows.Forms.Label()
        Me.tbxCapacidad = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lbClave
        '
        Me.lbClave.AutoSize = True
        Me.lbClave.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbClave.ForeColor = System.Drawing.Color.Navy
        Me.lbClave.Location = New System.Drawing.Point(12, 15)
        Me.lbClave.Name = "lbClave"
        Me.lbClave.Size = New System.Drawing.Size(85, 15)
        Me.lbClave.TabIndex = 4
        Me.lbClave.Text = "Clave paquete:"
        '
        'tbxClave
        '
        Me.tbxClave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tbxClave.Location = New System.Drawing.Point(120, 12)
        Me.tbxClave.Name = "tbxClave"
        Me.tbxClave.Size = New System.Drawing.Size(84, 21)
        Me.tbxClave.TabIndex = 0
        Me.tbxClave.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbCapacidad
        '
        Me.lbCapacidad.AutoSize = True
        Me.lbCapacidad.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbCapacidad.ForeColor = System.Drawing.Color.Navy
        Me.lbCapacidad.Location = New System.Drawing.Point(12, 45)
        Me.lbCapacidad.Name = "lbCapacidad"
        Me.lbCapacidad.Size = New System.Drawing.Size(68, 15)
        Me.lbCapacidad.TabIndex = 5
        Me.lbCapacidad.Text = "Capacidad:"
        '
        'tbxCapacidad
        '
        Me.tbxCapacidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.tbxCapacidad.Location = New System.Drawing.Point(120, 42)
        Me.tbxCapacidad.Name = "tbxCapacidad"
        Me.tbxCapacidad.Size = New System.Drawing.Size(84, 21)
        Me.tbxCapacidad.TabIndex = 1
        Me.tbxCapacidad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.Color.White
        Me.btnAceptar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAceptar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnAceptar.ForeColor = System.Drawing.Color.Green
        Me.btnAceptar.Location = New System.Drawing.Point(12, 78)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(92, 25)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "Aceptar"
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.BackColor = System.Drawing.Color.White
        Me.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancelar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnCancelar.ForeColor = System.Drawing.Color.Red
        Me.btnCancelar.Location = New System.Drawing.Point(112, 78)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(92, 25)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.UseVisualStyleBackColor = False
        '
        'FDatosPaquete
        '
        Me.AcceptButton = Me.btnAceptar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(217, 115)
        Me.Controls.Add(Me.lbClave)
        Me.Controls.Add(Me.tbxClave)
        Me.Controls.Add(Me.lbCapacidad)
        Me.Controls.Add(Me.tbxCapacidad)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FDatosPaquete"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Datos del Paquete"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbClave As Windows.Forms.Label
    Friend WithEvents tbxClave As Windows.Forms.TextBox
    Friend WithEvents lbCapacidad As Windows.Forms.Label
    Friend WithEvents tbxCapacidad As Windows.Forms.TextBox
    Friend WithEvents btnAceptar As Windows.Forms.Button
    Friend WithEvents btnCancelar As Windows.Forms.Button
End Class
