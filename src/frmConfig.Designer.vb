<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbComm = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.numBaud = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.numDataBits = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbParidad = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbParada = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbHandShake = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.numIntervalo = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.numUDPlocal = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.numUDPremoto = New System.Windows.Forms.NumericUpDown()
        Me.btnGuardar = New System.Windows.Forms.Button()
        CType(Me.numBaud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDataBits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIntervalo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numUDPlocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numUDPremoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Puerto serie:"
        '
        'cmbComm
        '
        Me.cmbComm.Location = New System.Drawing.Point(130, 15)
        Me.cmbComm.Name = "cmbComm"
        Me.cmbComm.Size = New System.Drawing.Size(120, 20)
        Me.cmbComm.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Baudios:"
        '
        'numBaud
        '
        Me.numBaud.Maximum = New Decimal(New Integer() {115200, 0, 0, 0})
        Me.numBaud.Location = New System.Drawing.Point(130, 42)
        Me.numBaud.Name = "numBaud"
        Me.numBaud.Size = New System.Drawing.Size(120, 20)
        Me.numBaud.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Bits de datos:"
        '
        'numDataBits
        '
        Me.numDataBits.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numDataBits.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numDataBits.Location = New System.Drawing.Point(130, 69)
        Me.numDataBits.Name = "numDataBits"
        Me.numDataBits.Size = New System.Drawing.Size(120, 20)
        Me.numDataBits.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Paridad:"
        '
        'cmbParidad
        '
        Me.cmbParidad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParidad.Items.AddRange(New Object() {"Ninguno", "Par", "Impar"})
        Me.cmbParidad.Location = New System.Drawing.Point(130, 96)
        Me.cmbParidad.Name = "cmbParidad"
        Me.cmbParidad.Size = New System.Drawing.Size(120, 20)
        Me.cmbParidad.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Bits de parada:"
        '
        'cmbParada
        '
        Me.cmbParada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParada.Items.AddRange(New Object() {"1", "2"})
        Me.cmbParada.Location = New System.Drawing.Point(130, 123)
        Me.cmbParada.Name = "cmbParada"
        Me.cmbParada.Size = New System.Drawing.Size(120, 20)
        Me.cmbParada.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Control de flujo:"
        '
        'cmbHandShake
        '
        Me.cmbHandShake.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHandShake.Items.AddRange(New Object() {"Ninguno", "XON/XOF", "RS"})
        Me.cmbHandShake.Location = New System.Drawing.Point(130, 150)
        Me.cmbHandShake.Name = "cmbHandShake"
        Me.cmbHandShake.Size = New System.Drawing.Size(120, 20)
        Me.cmbHandShake.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Intervalo (ms):"
        '
        'numIntervalo
        '
        Me.numIntervalo.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.numIntervalo.Location = New System.Drawing.Point(130, 177)
        Me.numIntervalo.Name = "numIntervalo"
        Me.numIntervalo.Size = New System.Drawing.Size(120, 20)
        Me.numIntervalo.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Puerto UDP local:"
        '
        'numUDPlocal
        '
        Me.numUDPlocal.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numUDPlocal.Location = New System.Drawing.Point(130, 204)
        Me.numUDPlocal.Name = "numUDPlocal"
        Me.numUDPlocal.Size = New System.Drawing.Size(120, 20)
        Me.numUDPlocal.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Puerto UDP remoto:"
        '
        'numUDPremoto
        '
        Me.numUDPremoto.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numUDPremoto.Location = New System.Drawing.Point(130, 231)
        Me.numUDPremoto.Name = "numUDPremoto"
        Me.numUDPremoto.Size = New System.Drawing.Size(120, 20)
        Me.numUDPremoto.TabIndex = 17
        '
        'btnGuardar
        '
        Me.btnGuardar.Location = New System.Drawing.Point(140, 263)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(110, 35)
        Me.btnGuardar.TabIndex = 18
        Me.btnGuardar.Text = "Guardar"
        Me.btnGuardar.UseVisualStyleBackColor = True
        '
        'frmConfig
        '
        Me.AcceptButton = Me.btnGuardar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(266, 313)
        Me.Controls.Add(Me.btnGuardar)
        Me.Controls.Add(Me.cmbComm)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.numBaud)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.numDataBits)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbParidad)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbParada)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbHandShake)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.numIntervalo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.numUDPlocal)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.numUDPremoto)
        Me.Controls.Add(Me.Label9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmConfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuración"
        CType(Me.numBaud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDataBits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIntervalo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numUDPlocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numUDPremoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbComm As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents numBaud As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents numDataBits As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbParidad As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbParada As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbHandShake As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numIntervalo As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents numUDPlocal As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents numUDPremoto As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnGuardar As System.Windows.Forms.Button
End Class
