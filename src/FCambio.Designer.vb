<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCambio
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
        Me.cbPaquetes2 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.bTerminar = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbPaquetes2
        '
        Me.cbPaquetes2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cbPaquetes2.BackColor = System.Drawing.Color.White
        Me.cbPaquetes2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPaquetes2.ForeColor = System.Drawing.Color.Black
        Me.cbPaquetes2.FormattingEnabled = True
        Me.cbPaquetes2.Location = New System.Drawing.Point(10, 12)
        Me.cbPaquetes2.Name = "cbPaquetes2"
        Me.cbPaquetes2.Size = New System.Drawing.Size(69, 21)
        Me.cbPaquetes2.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cbPaquetes2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bTerminar, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 2)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 10, 3, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(199, 46)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'bTerminar
        '
        Me.bTerminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bTerminar.BackColor = System.Drawing.Color.White
        Me.bTerminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bTerminar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.bTerminar.ForeColor = System.Drawing.Color.Green
        Me.bTerminar.Location = New System.Drawing.Point(112, 10)
        Me.bTerminar.Name = "bTerminar"
        Me.bTerminar.Size = New System.Drawing.Size(84, 25)
        Me.bTerminar.TabIndex = 1
        Me.bTerminar.Text = "Cambiar"
        Me.bTerminar.UseVisualStyleBackColor = False
        '
        'FCambio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(217, 50)
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCambio"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cambio de Paquete"
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbPaquetes2 As Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents bTerminar As Windows.Forms.Button
End Class
