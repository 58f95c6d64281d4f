<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain_old
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain_old))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.butComprobar = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPROGClaveSeguridad = New System.Windows.Forms.TextBox()
        Me.txtPROGNombreComercial = New System.Windows.Forms.TextBox()
        Me.txtPROGIdmaquina = New System.Windows.Forms.TextBox()
        Me.txtPROGNumeroSerie = New System.Windows.Forms.TextBox()
        Me.butEnviarEmail = New System.Windows.Forms.Button()
        Me.butEnviarFile = New System.Windows.Forms.Button()
        Me.butGrabarSalir = New System.Windows.Forms.Button()
        Me.lblConexionInternetColor = New System.Windows.Forms.Label()
        Me.lblConexionInternet = New System.Windows.Forms.LinkLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.butActivarTelefono = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtCorreoElectronico = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDISCorreoElectronico = New System.Windows.Forms.TextBox()
        Me.GroupBox3.SuspendLayout
        Me.SuspendLayout
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtDISCorreoElectronico)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtCorreoElectronico)
        Me.GroupBox3.Controls.Add(Me.butComprobar)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtPROGClaveSeguridad)
        Me.GroupBox3.Controls.Add(Me.txtPROGNombreComercial)
        Me.GroupBox3.Controls.Add(Me.txtPROGIdmaquina)
        Me.GroupBox3.Controls.Add(Me.txtPROGNumeroSerie)
        Me.GroupBox3.Location = New System.Drawing.Point(21, 13)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(681, 333)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Datos del Programa"
        '
        'butComprobar
        '
        Me.butComprobar.Location = New System.Drawing.Point(457, 193)
        Me.butComprobar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.butComprobar.Name = "butComprobar"
        Me.butComprobar.Size = New System.Drawing.Size(123, 30)
        Me.butComprobar.TabIndex = 4
        Me.butComprobar.Text = "Comprobar"
        Me.butComprobar.UseVisualStyleBackColor = true
        '
        'Label12
        '
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(73, 172)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(270, 17)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Clave de seguridad definitiva del programa"
        '
        'Label11
        '
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(72, 129)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(241, 17)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Nombre Comercial (Nombre del Local)"
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(373, 33)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(73, 17)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "ID máquina"
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(72, 33)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Número de Serie"
        '
        'txtPROGClaveSeguridad
        '
        Me.txtPROGClaveSeguridad.Location = New System.Drawing.Point(75, 197)
        Me.txtPROGClaveSeguridad.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPROGClaveSeguridad.MaxLength = 15
        Me.txtPROGClaveSeguridad.Name = "txtPROGClaveSeguridad"
        Me.txtPROGClaveSeguridad.Size = New System.Drawing.Size(374, 22)
        Me.txtPROGClaveSeguridad.TabIndex = 3
        '
        'txtPROGNombreComercial
        '
        Me.txtPROGNombreComercial.Location = New System.Drawing.Point(76, 146)
        Me.txtPROGNombreComercial.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPROGNombreComercial.MaxLength = 30
        Me.txtPROGNombreComercial.Name = "txtPROGNombreComercial"
        Me.txtPROGNombreComercial.Size = New System.Drawing.Size(504, 22)
        Me.txtPROGNombreComercial.TabIndex = 2
        '
        'txtPROGIdmaquina
        '
        Me.txtPROGIdmaquina.Location = New System.Drawing.Point(377, 54)
        Me.txtPROGIdmaquina.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPROGIdmaquina.MaxLength = 13
        Me.txtPROGIdmaquina.Name = "txtPROGIdmaquina"
        Me.txtPROGIdmaquina.ReadOnly = true
        Me.txtPROGIdmaquina.Size = New System.Drawing.Size(203, 22)
        Me.txtPROGIdmaquina.TabIndex = 1
        '
        'txtPROGNumeroSerie
        '
        Me.txtPROGNumeroSerie.Location = New System.Drawing.Point(75, 54)
        Me.txtPROGNumeroSerie.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPROGNumeroSerie.MaxLength = 17
        Me.txtPROGNumeroSerie.Name = "txtPROGNumeroSerie"
        Me.txtPROGNumeroSerie.ReadOnly = true
        Me.txtPROGNumeroSerie.Size = New System.Drawing.Size(251, 22)
        Me.txtPROGNumeroSerie.TabIndex = 0
        '
        'butEnviarEmail
        '
        Me.butEnviarEmail.Location = New System.Drawing.Point(20, 354)
        Me.butEnviarEmail.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.butEnviarEmail.Name = "butEnviarEmail"
        Me.butEnviarEmail.Size = New System.Drawing.Size(162, 52)
        Me.butEnviarEmail.TabIndex = 3
        Me.butEnviarEmail.Text = "Enviar datos de activación por internet"
        Me.butEnviarEmail.UseVisualStyleBackColor = true
        '
        'butEnviarFile
        '
        Me.butEnviarFile.Location = New System.Drawing.Point(184, 354)
        Me.butEnviarFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.butEnviarFile.Name = "butEnviarFile"
        Me.butEnviarFile.Size = New System.Drawing.Size(167, 52)
        Me.butEnviarFile.TabIndex = 5
        Me.butEnviarFile.Text = "Enviar datos de activación a fichero (Pendrive)"
        Me.butEnviarFile.UseVisualStyleBackColor = true
        '
        'butGrabarSalir
        '
        Me.butGrabarSalir.Location = New System.Drawing.Point(537, 354)
        Me.butGrabarSalir.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.butGrabarSalir.Name = "butGrabarSalir"
        Me.butGrabarSalir.Size = New System.Drawing.Size(165, 52)
        Me.butGrabarSalir.TabIndex = 4
        Me.butGrabarSalir.Text = "Grabar datos y salir"
        Me.butGrabarSalir.UseVisualStyleBackColor = true
        '
        'lblConexionInternetColor
        '
        Me.lblConexionInternetColor.BackColor = System.Drawing.Color.Red
        Me.lblConexionInternetColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblConexionInternetColor.ForeColor = System.Drawing.Color.White
        Me.lblConexionInternetColor.Location = New System.Drawing.Point(20, 410)
        Me.lblConexionInternetColor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblConexionInternetColor.Name = "lblConexionInternetColor"
        Me.lblConexionInternetColor.Size = New System.Drawing.Size(48, 28)
        Me.lblConexionInternetColor.TabIndex = 6
        Me.lblConexionInternetColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConexionInternet
        '
        Me.lblConexionInternet.AutoSize = true
        Me.lblConexionInternet.BackColor = System.Drawing.SystemColors.Control
        Me.lblConexionInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblConexionInternet.LinkColor = System.Drawing.Color.Blue
        Me.lblConexionInternet.Location = New System.Drawing.Point(76, 410)
        Me.lblConexionInternet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblConexionInternet.Name = "lblConexionInternet"
        Me.lblConexionInternet.Size = New System.Drawing.Size(194, 15)
        Me.lblConexionInternet.TabIndex = 7
        Me.lblConexionInternet.TabStop = true
        Me.lblConexionInternet.Text = "No existe conexión a Internet"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'butActivarTelefono
        '
        Me.butActivarTelefono.Location = New System.Drawing.Point(353, 354)
        Me.butActivarTelefono.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.butActivarTelefono.Name = "butActivarTelefono"
        Me.butActivarTelefono.Size = New System.Drawing.Size(167, 52)
        Me.butActivarTelefono.TabIndex = 8
        Me.butActivarTelefono.Text = "Activar por teléfono"
        Me.butActivarTelefono.UseVisualStyleBackColor = true
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(73, 82)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(564, 17)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Correo Electrónico Usuario. (Imprescindible para recibir actualizaciones, notific"& _ 
            "aciones, etc.)"
        '
        'txtCorreoElectronico
        '
        Me.txtCorreoElectronico.Location = New System.Drawing.Point(76, 103)
        Me.txtCorreoElectronico.Margin = New System.Windows.Forms.Padding(4)
        Me.txtCorreoElectronico.MaxLength = 50
        Me.txtCorreoElectronico.Name = "txtCorreoElectronico"
        Me.txtCorreoElectronico.Size = New System.Drawing.Size(504, 22)
        Me.txtCorreoElectronico.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.AutoSize = true
        Me.Label15.Location = New System.Drawing.Point(73, 266)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(296, 17)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Correo Electrónico del distribuidor (Si procede)"
        '
        'txtDISCorreoElectronico
        '
        Me.txtDISCorreoElectronico.Location = New System.Drawing.Point(75, 287)
        Me.txtDISCorreoElectronico.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDISCorreoElectronico.MaxLength = 50
        Me.txtDISCorreoElectronico.Name = "txtDISCorreoElectronico"
        Me.txtDISCorreoElectronico.Size = New System.Drawing.Size(504, 22)
        Me.txtDISCorreoElectronico.TabIndex = 18
        '
        'frmMain_old
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 17!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 452)
        Me.Controls.Add(Me.butActivarTelefono)
        Me.Controls.Add(Me.lblConexionInternet)
        Me.Controls.Add(Me.lblConexionInternetColor)
        Me.Controls.Add(Me.butGrabarSalir)
        Me.Controls.Add(Me.butEnviarFile)
        Me.Controls.Add(Me.butEnviarEmail)
        Me.Controls.Add(Me.GroupBox3)
        Me.Font = New System.Drawing.Font("Ubuntu", 9.749999!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmMain_old"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activación de Licencia de DalmeMex V8"
        Me.TopMost = true
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPROGClaveSeguridad As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGNombreComercial As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGIdmaquina As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGNumeroSerie As System.Windows.Forms.TextBox
    Friend WithEvents butEnviarEmail As System.Windows.Forms.Button
    Friend WithEvents butEnviarFile As System.Windows.Forms.Button
    Friend WithEvents butGrabarSalir As System.Windows.Forms.Button
    Friend WithEvents lblConexionInternetColor As System.Windows.Forms.Label
    Friend WithEvents lblConexionInternet As System.Windows.Forms.LinkLabel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents butActivarTelefono As System.Windows.Forms.Button
    Friend WithEvents butComprobar As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCorreoElectronico As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtDISCorreoElectronico As System.Windows.Forms.TextBox

End Class
