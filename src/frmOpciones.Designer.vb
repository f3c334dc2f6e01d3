<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpciones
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
        Me.panelAcciones = New System.Windows.Forms.Panel()
        Me.btnEventos = New System.Windows.Forms.Button()
        Me.btnTransacciones = New System.Windows.Forms.Button()
        Me.btnTara = New System.Windows.Forms.Button()
        Me.btnCero = New System.Windows.Forms.Button()
        Me.panelAcciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelAcciones
        '
        Me.panelAcciones.Controls.Add(Me.btnEventos)
        Me.panelAcciones.Controls.Add(Me.btnTransacciones)
        Me.panelAcciones.Controls.Add(Me.btnTara)
        Me.panelAcciones.Controls.Add(Me.btnCero)
        Me.panelAcciones.Location = New System.Drawing.Point(2, 2)
        Me.panelAcciones.Name = "panelAcciones"
        Me.panelAcciones.Size = New System.Drawing.Size(312, 119)
        Me.panelAcciones.TabIndex = 2
        '
        'btnEventos
        '
        Me.btnEventos.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEventos.Location = New System.Drawing.Point(162, 61)
        Me.btnEventos.Name = "btnEventos"
        Me.btnEventos.Size = New System.Drawing.Size(131, 38)
        Me.btnEventos.TabIndex = 4
        Me.btnEventos.Text = "Eventos"
        Me.btnEventos.UseVisualStyleBackColor = True
        '
        'btnTransacciones
        '
        Me.btnTransacciones.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTransacciones.Location = New System.Drawing.Point(25, 61)
        Me.btnTransacciones.Name = "btnTransacciones"
        Me.btnTransacciones.Size = New System.Drawing.Size(131, 38)
        Me.btnTransacciones.TabIndex = 3
        Me.btnTransacciones.Text = "Transacciones"
        Me.btnTransacciones.UseVisualStyleBackColor = True
        '
        'btnTara
        '
        Me.btnTara.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTara.Location = New System.Drawing.Point(162, 17)
        Me.btnTara.Name = "btnTara"
        Me.btnTara.Size = New System.Drawing.Size(131, 38)
        Me.btnTara.TabIndex = 1
        Me.btnTara.Text = "-->T<--"
        Me.btnTara.UseVisualStyleBackColor = True
        '
        'btnCero
        '
        Me.btnCero.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCero.Location = New System.Drawing.Point(25, 17)
        Me.btnCero.Name = "btnCero"
        Me.btnCero.Size = New System.Drawing.Size(131, 38)
        Me.btnCero.TabIndex = 0
        Me.btnCero.Text = "-->0<--"
        Me.btnCero.UseVisualStyleBackColor = True
        '
        'frmOpciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 119)
        Me.Controls.Add(Me.panelAcciones)
        Me.Name = "frmOpciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Metrología y DSD"
        Me.panelAcciones.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelAcciones As System.Windows.Forms.Panel
    Friend WithEvents btnEventos As System.Windows.Forms.Button
    Friend WithEvents btnTransacciones As System.Windows.Forms.Button
    Friend WithEvents btnTara As System.Windows.Forms.Button
    Friend WithEvents btnCero As System.Windows.Forms.Button
End Class
