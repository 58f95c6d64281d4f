<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestore
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestore))
        Me.lblFecha = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.butComenzar = New System.Windows.Forms.Button
        Me.butSalir = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.gbSeleccion = New System.Windows.Forms.GroupBox
        Me.lblBakFile = New System.Windows.Forms.Label
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.butFile = New System.Windows.Forms.Button
        Me.txtRuta = New System.Windows.Forms.TextBox
        Me.gbRestaurar = New System.Windows.Forms.GroupBox
        Me.lblPercent = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSeleccion.SuspendLayout()
        Me.gbRestaurar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFecha
        '
        Me.lblFecha.BackColor = System.Drawing.SystemColors.Control
        Me.lblFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFecha.Location = New System.Drawing.Point(20, 218)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(161, 23)
        Me.lblFecha.TabIndex = 24
        Me.lblFecha.Text = "  /  /"
        Me.lblFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblFecha.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(20, 190)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(161, 28)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Última Copia Seguridad"
        Me.Label1.Visible = False
        '
        'butComenzar
        '
        Me.butComenzar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butComenzar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butComenzar.Image = CType(resources.GetObject("butComenzar.Image"), System.Drawing.Image)
        Me.butComenzar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.butComenzar.Location = New System.Drawing.Point(449, 144)
        Me.butComenzar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.butComenzar.Name = "butComenzar"
        Me.butComenzar.Size = New System.Drawing.Size(166, 47)
        Me.butComenzar.TabIndex = 17
        Me.butComenzar.Text = "&Comenzar"
        Me.butComenzar.UseVisualStyleBackColor = True
        '
        'butSalir
        '
        Me.butSalir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butSalir.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSalir.Image = CType(resources.GetObject("butSalir.Image"), System.Drawing.Image)
        Me.butSalir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.butSalir.Location = New System.Drawing.Point(268, 144)
        Me.butSalir.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.butSalir.Name = "butSalir"
        Me.butSalir.Size = New System.Drawing.Size(166, 47)
        Me.butSalir.TabIndex = 16
        Me.butSalir.Text = "&Salir"
        Me.butSalir.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 17)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(167, 170)
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'gbSeleccion
        '
        Me.gbSeleccion.Controls.Add(Me.lblBakFile)
        Me.gbSeleccion.Controls.Add(Me.lblDatabase)
        Me.gbSeleccion.Controls.Add(Me.lblServer)
        Me.gbSeleccion.Controls.Add(Me.butFile)
        Me.gbSeleccion.Controls.Add(Me.txtRuta)
        Me.gbSeleccion.Font = New System.Drawing.Font("Ubuntu", 9.749999!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSeleccion.Location = New System.Drawing.Point(213, 12)
        Me.gbSeleccion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbSeleccion.Name = "gbSeleccion"
        Me.gbSeleccion.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbSeleccion.Size = New System.Drawing.Size(425, 114)
        Me.gbSeleccion.TabIndex = 29
        Me.gbSeleccion.TabStop = False
        Me.gbSeleccion.Text = "Ruta de fichero de Copia de Seguridad (ZIP)"
        '
        'lblBakFile
        '
        Me.lblBakFile.AutoSize = True
        Me.lblBakFile.Location = New System.Drawing.Point(27, 59)
        Me.lblBakFile.Name = "lblBakFile"
        Me.lblBakFile.Size = New System.Drawing.Size(52, 17)
        Me.lblBakFile.TabIndex = 31
        Me.lblBakFile.Text = "[Vacio]"
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabase.ForeColor = System.Drawing.Color.Maroon
        Me.lblDatabase.Location = New System.Drawing.Point(27, 108)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(85, 18)
        Me.lblDatabase.TabIndex = 30
        Me.lblDatabase.Text = "DATABASE"
        Me.lblDatabase.Visible = False
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServer.ForeColor = System.Drawing.Color.Red
        Me.lblServer.Location = New System.Drawing.Point(27, 81)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(69, 18)
        Me.lblServer.TabIndex = 29
        Me.lblServer.Text = "SERVER"
        '
        'butFile
        '
        Me.butFile.Location = New System.Drawing.Point(353, 30)
        Me.butFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.butFile.Name = "butFile"
        Me.butFile.Size = New System.Drawing.Size(49, 28)
        Me.butFile.TabIndex = 28
        Me.butFile.Text = "..."
        Me.butFile.UseVisualStyleBackColor = True
        '
        'txtRuta
        '
        Me.txtRuta.Location = New System.Drawing.Point(24, 32)
        Me.txtRuta.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(329, 22)
        Me.txtRuta.TabIndex = 27
        '
        'gbRestaurar
        '
        Me.gbRestaurar.Controls.Add(Me.lblPercent)
        Me.gbRestaurar.Controls.Add(Me.ProgressBar1)
        Me.gbRestaurar.Location = New System.Drawing.Point(215, 12)
        Me.gbRestaurar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbRestaurar.Name = "gbRestaurar"
        Me.gbRestaurar.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbRestaurar.Size = New System.Drawing.Size(425, 123)
        Me.gbRestaurar.TabIndex = 30
        Me.gbRestaurar.TabStop = False
        Me.gbRestaurar.Text = "Restaurando"
        Me.gbRestaurar.Visible = False
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.Location = New System.Drawing.Point(177, 85)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(33, 16)
        Me.lblPercent.TabIndex = 1
        Me.lblPercent.Text = "0 %"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(16, 49)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(397, 28)
        Me.ProgressBar1.TabIndex = 0
        '
        'frmRestore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 217)
        Me.Controls.Add(Me.gbSeleccion)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butComenzar)
        Me.Controls.Add(Me.gbRestaurar)
        Me.Controls.Add(Me.butSalir)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Ubuntu", 8.999999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRestore"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restauración de Copia de Seguridad"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSeleccion.ResumeLayout(False)
        Me.gbSeleccion.PerformLayout()
        Me.gbRestaurar.ResumeLayout(False)
        Me.gbRestaurar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents butComenzar As System.Windows.Forms.Button
    Friend WithEvents butSalir As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbSeleccion As System.Windows.Forms.GroupBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents butFile As System.Windows.Forms.Button
    Friend WithEvents txtRuta As System.Windows.Forms.TextBox
    Friend WithEvents lblBakFile As System.Windows.Forms.Label
    Friend WithEvents gbRestaurar As System.Windows.Forms.GroupBox
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
