<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.panelDisplay = New System.Windows.Forms.Panel()
        Me.lblMetro = New System.Windows.Forms.Label()
        Me.btnConfig = New System.Windows.Forms.Button()
        Me.btnUtil = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblImporte = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblPrecio = New System.Windows.Forms.Label()
        Me.lblEstable = New System.Windows.Forms.Label()
        Me.lblns = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNumSerie = New System.Windows.Forms.Label()
        Me.lblIndPfijo = New System.Windows.Forms.Label()
        Me.lblIndPmin = New System.Windows.Forms.Label()
        Me.lblIndTara = New System.Windows.Forms.Label()
        Me.lblIndCero = New System.Windows.Forms.Label()
        Me.lblNeto = New System.Windows.Forms.Label()
        Me.lblTara = New System.Windows.Forms.Label()
        Me.tmrBalanza = New System.Windows.Forms.Timer(Me.components)
        Me.panelDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        '
        'panelDisplay
        '
        Me.panelDisplay.BackColor = System.Drawing.Color.Silver
        Me.panelDisplay.Controls.Add(Me.lblMetro)
        Me.panelDisplay.Controls.Add(Me.btnConfig)
        Me.panelDisplay.Controls.Add(Me.btnUtil)
        Me.panelDisplay.Controls.Add(Me.Label6)
        Me.panelDisplay.Controls.Add(Me.lblImporte)
        Me.panelDisplay.Controls.Add(Me.Label3)
        Me.panelDisplay.Controls.Add(Me.lblPrecio)
        Me.panelDisplay.Controls.Add(Me.lblEstable)
        Me.panelDisplay.Controls.Add(Me.lblns)
        Me.panelDisplay.Controls.Add(Me.Label1)
        Me.panelDisplay.Controls.Add(Me.Label2)
        Me.panelDisplay.Controls.Add(Me.lblNumSerie)
        Me.panelDisplay.Controls.Add(Me.lblIndPfijo)
        Me.panelDisplay.Controls.Add(Me.lblIndPmin)
        Me.panelDisplay.Controls.Add(Me.lblIndTara)
        Me.panelDisplay.Controls.Add(Me.lblIndCero)
        Me.panelDisplay.Controls.Add(Me.lblNeto)
        Me.panelDisplay.Controls.Add(Me.lblTara)
        Me.panelDisplay.Location = New System.Drawing.Point(0, 0)
        Me.panelDisplay.Name = "panelDisplay"
        Me.panelDisplay.Size = New System.Drawing.Size(1028, 137)
        Me.panelDisplay.TabIndex = 0
        '
        'lblMetro
        '
        Me.lblMetro.ForeColor = System.Drawing.Color.White
        Me.lblMetro.Location = New System.Drawing.Point(904, 115)
        Me.lblMetro.Name = "lblMetro"
        Me.lblMetro.Size = New System.Drawing.Size(113, 16)
        Me.lblMetro.TabIndex = 19
        Me.lblMetro.Text = "Max=30kg e=10g"
        Me.lblMetro.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnConfig
        '
        Me.btnConfig.Image = CType(resources.GetObject("btnConfig.Image"), System.Drawing.Image)
        Me.btnConfig.Location = New System.Drawing.Point(979, 60)
        Me.btnConfig.Name = "btnConfig"
        Me.btnConfig.Size = New System.Drawing.Size(38, 28)
        Me.btnConfig.TabIndex = 18
        Me.btnConfig.UseVisualStyleBackColor = True
        '
        'btnUtil
        '
        Me.btnUtil.Image = CType(resources.GetObject("btnUtil.Image"), System.Drawing.Image)
        Me.btnUtil.Location = New System.Drawing.Point(979, 12)
        Me.btnUtil.Name = "btnUtil"
        Me.btnUtil.Size = New System.Drawing.Size(38, 28)
        Me.btnUtil.TabIndex = 17
        Me.btnUtil.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(734, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "IMPORTE"
        '
        'lblImporte
        '
        Me.lblImporte.Font = New System.Drawing.Font("DigifaceWide", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImporte.Location = New System.Drawing.Point(702, 40)
        Me.lblImporte.Name = "lblImporte"
        Me.lblImporte.Size = New System.Drawing.Size(173, 47)
        Me.lblImporte.TabIndex = 15
        Me.lblImporte.Text = "0"
        Me.lblImporte.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(542, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 20)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Precio"
        '
        'lblPrecio
        '
        Me.lblPrecio.Font = New System.Drawing.Font("DigifaceWide", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrecio.Location = New System.Drawing.Point(494, 40)
        Me.lblPrecio.Name = "lblPrecio"
        Me.lblPrecio.Size = New System.Drawing.Size(181, 48)
        Me.lblPrecio.TabIndex = 13
        Me.lblPrecio.Text = "0"
        Me.lblPrecio.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblEstable
        '
        Me.lblEstable.ForeColor = System.Drawing.Color.White
        Me.lblEstable.Location = New System.Drawing.Point(109, 115)
        Me.lblEstable.Name = "lblEstable"
        Me.lblEstable.Size = New System.Drawing.Size(47, 16)
        Me.lblEstable.TabIndex = 12
        Me.lblEstable.Text = "Estable"
        Me.lblEstable.Visible = False
        '
        'lblns
        '
        Me.lblns.ForeColor = System.Drawing.Color.White
        Me.lblns.Location = New System.Drawing.Point(298, 115)
        Me.lblns.Name = "lblns"
        Me.lblns.Size = New System.Drawing.Size(64, 16)
        Me.lblns.TabIndex = 11
        Me.lblns.Text = "Nº Serie:"
        Me.lblns.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(343, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Neto Kg"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Tara Kg"
        '
        'lblNumSerie
        '
        Me.lblNumSerie.ForeColor = System.Drawing.Color.White
        Me.lblNumSerie.Location = New System.Drawing.Point(368, 115)
        Me.lblNumSerie.Name = "lblNumSerie"
        Me.lblNumSerie.Size = New System.Drawing.Size(87, 16)
        Me.lblNumSerie.TabIndex = 7
        Me.lblNumSerie.Text = "NS"
        '
        'lblIndPfijo
        '
        Me.lblIndPfijo.ForeColor = System.Drawing.Color.White
        Me.lblIndPfijo.Location = New System.Drawing.Point(206, 115)
        Me.lblIndPfijo.Name = "lblIndPfijo"
        Me.lblIndPfijo.Size = New System.Drawing.Size(33, 16)
        Me.lblIndPfijo.TabIndex = 6
        Me.lblIndPfijo.Text = "Pfijo"
        Me.lblIndPfijo.Visible = False
        '
        'lblIndPmin
        '
        Me.lblIndPmin.ForeColor = System.Drawing.Color.White
        Me.lblIndPmin.Location = New System.Drawing.Point(162, 115)
        Me.lblIndPmin.Name = "lblIndPmin"
        Me.lblIndPmin.Size = New System.Drawing.Size(38, 16)
        Me.lblIndPmin.TabIndex = 5
        Me.lblIndPmin.Text = "Pmin"
        Me.lblIndPmin.Visible = False
        '
        'lblIndTara
        '
        Me.lblIndTara.ForeColor = System.Drawing.Color.Yellow
        Me.lblIndTara.Location = New System.Drawing.Point(69, 115)
        Me.lblIndTara.Name = "lblIndTara"
        Me.lblIndTara.Size = New System.Drawing.Size(34, 16)
        Me.lblIndTara.TabIndex = 4
        Me.lblIndTara.Text = "Tara"
        Me.lblIndTara.Visible = False
        '
        'lblIndCero
        '
        Me.lblIndCero.ForeColor = System.Drawing.Color.Yellow
        Me.lblIndCero.Location = New System.Drawing.Point(24, 115)
        Me.lblIndCero.Name = "lblIndCero"
        Me.lblIndCero.Size = New System.Drawing.Size(39, 16)
        Me.lblIndCero.TabIndex = 3
        Me.lblIndCero.Text = "-> 0 <-"
        Me.lblIndCero.Visible = False
        '
        'lblNeto
        '
        Me.lblNeto.Font = New System.Drawing.Font("DigifaceWide", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNeto.Location = New System.Drawing.Point(279, 40)
        Me.lblNeto.Name = "lblNeto"
        Me.lblNeto.Size = New System.Drawing.Size(197, 48)
        Me.lblNeto.TabIndex = 2
        Me.lblNeto.Text = "ERROR"
        Me.lblNeto.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTara
        '
        Me.lblTara.Font = New System.Drawing.Font("DigifaceWide", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTara.Location = New System.Drawing.Point(3, 27)
        Me.lblTara.Name = "lblTara"
        Me.lblTara.Size = New System.Drawing.Size(105, 29)
        Me.lblTara.TabIndex = 1
        Me.lblTara.Text = "ERROR"
        Me.lblTara.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tmrBalanza
        '
        Me.tmrBalanza.Interval = 500
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 137)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelDisplay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SB12"
        Me.TopMost = True
        Me.panelDisplay.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents panelDisplay As System.Windows.Forms.Panel
    Friend WithEvents tmrBalanza As System.Windows.Forms.Timer
    Friend WithEvents lblIndPfijo As System.Windows.Forms.Label
    Friend WithEvents lblIndPmin As System.Windows.Forms.Label
    Friend WithEvents lblIndTara As System.Windows.Forms.Label
    Friend WithEvents lblIndCero As System.Windows.Forms.Label
    Friend WithEvents lblNeto As System.Windows.Forms.Label
    Friend WithEvents lblTara As System.Windows.Forms.Label
    Friend WithEvents lblNumSerie As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblns As System.Windows.Forms.Label
    Friend WithEvents lblEstable As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblImporte As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPrecio As System.Windows.Forms.Label
    Friend WithEvents btnConfig As System.Windows.Forms.Button
    Friend WithEvents btnUtil As System.Windows.Forms.Button
    Friend WithEvents lblMetro As System.Windows.Forms.Label

End Class
