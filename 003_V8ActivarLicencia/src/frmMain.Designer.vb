<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCorreoElectronico = New System.Windows.Forms.TextBox
        Me.txtTelefono = New System.Windows.Forms.TextBox
        Me.txtNIF = New System.Windows.Forms.TextBox
        Me.txtProvincia = New System.Windows.Forms.TextBox
        Me.txtPoblacion = New System.Windows.Forms.TextBox
        Me.txtCodigoPostal = New System.Windows.Forms.TextBox
        Me.txtDireccion = New System.Windows.Forms.TextBox
        Me.txtEmpresa = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkDIS = New System.Windows.Forms.CheckBox
        Me.txtDISCorreoElectronico = New System.Windows.Forms.TextBox
        Me.txtDISTelefono = New System.Windows.Forms.TextBox
        Me.txtDISNombre = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.butComprobar = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPROGClaveSeguridad = New System.Windows.Forms.TextBox
        Me.txtPROGNombreComercial = New System.Windows.Forms.TextBox
        Me.txtPROGIdmaquina = New System.Windows.Forms.TextBox
        Me.txtPROGNumeroSerie = New System.Windows.Forms.TextBox
        Me.butEnviarEmail = New System.Windows.Forms.Button
        Me.butEnviarFile = New System.Windows.Forms.Button
        Me.butGrabarSalir = New System.Windows.Forms.Button
        Me.lblConexionInternetColor = New System.Windows.Forms.Label
        Me.lblConexionInternet = New System.Windows.Forms.LinkLabel
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.butActivarTelefono = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtCorreoElectronico)
        Me.GroupBox1.Controls.Add(Me.txtTelefono)
        Me.GroupBox1.Controls.Add(Me.txtNIF)
        Me.GroupBox1.Controls.Add(Me.txtProvincia)
        Me.GroupBox1.Controls.Add(Me.txtPoblacion)
        Me.GroupBox1.Controls.Add(Me.txtCodigoPostal)
        Me.GroupBox1.Controls.Add(Me.txtDireccion)
        Me.GroupBox1.Controls.Add(Me.txtEmpresa)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(512, 184)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Titular de la Licencia"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(27, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Correo Electrónico"
        '
        'txtCorreoElectronico
        '
        Me.txtCorreoElectronico.Location = New System.Drawing.Point(127, 157)
        Me.txtCorreoElectronico.MaxLength = 50
        Me.txtCorreoElectronico.Name = "txtCorreoElectronico"
        Me.txtCorreoElectronico.Size = New System.Drawing.Size(379, 20)
        Me.txtCorreoElectronico.TabIndex = 7
        '
        'txtTelefono
        '
        Me.txtTelefono.Location = New System.Drawing.Point(127, 135)
        Me.txtTelefono.MaxLength = 15
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(127, 20)
        Me.txtTelefono.TabIndex = 6
        '
        'txtNIF
        '
        Me.txtNIF.Location = New System.Drawing.Point(127, 113)
        Me.txtNIF.MaxLength = 15
        Me.txtNIF.Name = "txtNIF"
        Me.txtNIF.Size = New System.Drawing.Size(127, 20)
        Me.txtNIF.TabIndex = 5
        '
        'txtProvincia
        '
        Me.txtProvincia.Location = New System.Drawing.Point(260, 92)
        Me.txtProvincia.MaxLength = 40
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(246, 20)
        Me.txtProvincia.TabIndex = 4
        '
        'txtPoblacion
        '
        Me.txtPoblacion.Location = New System.Drawing.Point(260, 70)
        Me.txtPoblacion.MaxLength = 50
        Me.txtPoblacion.Name = "txtPoblacion"
        Me.txtPoblacion.Size = New System.Drawing.Size(246, 20)
        Me.txtPoblacion.TabIndex = 3
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Location = New System.Drawing.Point(127, 70)
        Me.txtCodigoPostal.MaxLength = 5
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.Size = New System.Drawing.Size(67, 20)
        Me.txtCodigoPostal.TabIndex = 2
        '
        'txtDireccion
        '
        Me.txtDireccion.Location = New System.Drawing.Point(127, 48)
        Me.txtDireccion.MaxLength = 50
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(379, 20)
        Me.txtDireccion.TabIndex = 1
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Location = New System.Drawing.Point(127, 26)
        Me.txtEmpresa.MaxLength = 30
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(379, 20)
        Me.txtEmpresa.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(200, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Población"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 138)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Teléfono"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(27, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "N.I.F."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(203, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Provincia"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Código Postal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Dirección"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(27, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Empresa"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.chkDIS)
        Me.GroupBox2.Controls.Add(Me.txtDISCorreoElectronico)
        Me.GroupBox2.Controls.Add(Me.txtDISTelefono)
        Me.GroupBox2.Controls.Add(Me.txtDISNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 326)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(512, 107)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Distribuidor"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(26, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Correo Electrónico"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(26, 60)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Teléfono"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(26, 37)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "Nombre"
        '
        'chkDIS
        '
        Me.chkDIS.AutoSize = True
        Me.chkDIS.Location = New System.Drawing.Point(127, 16)
        Me.chkDIS.Name = "chkDIS"
        Me.chkDIS.Size = New System.Drawing.Size(125, 17)
        Me.chkDIS.TabIndex = 0
        Me.chkDIS.Text = "NO tengo distribuidor"
        Me.chkDIS.UseVisualStyleBackColor = True
        '
        'txtDISCorreoElectronico
        '
        Me.txtDISCorreoElectronico.Location = New System.Drawing.Point(126, 80)
        Me.txtDISCorreoElectronico.MaxLength = 50
        Me.txtDISCorreoElectronico.Name = "txtDISCorreoElectronico"
        Me.txtDISCorreoElectronico.Size = New System.Drawing.Size(379, 20)
        Me.txtDISCorreoElectronico.TabIndex = 3
        '
        'txtDISTelefono
        '
        Me.txtDISTelefono.Location = New System.Drawing.Point(126, 57)
        Me.txtDISTelefono.MaxLength = 15
        Me.txtDISTelefono.Name = "txtDISTelefono"
        Me.txtDISTelefono.Size = New System.Drawing.Size(127, 20)
        Me.txtDISTelefono.TabIndex = 2
        '
        'txtDISNombre
        '
        Me.txtDISNombre.Location = New System.Drawing.Point(126, 34)
        Me.txtDISNombre.MaxLength = 30
        Me.txtDISNombre.Name = "txtDISNombre"
        Me.txtDISNombre.Size = New System.Drawing.Size(379, 20)
        Me.txtDISNombre.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.butComprobar)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtPROGClaveSeguridad)
        Me.GroupBox3.Controls.Add(Me.txtPROGNombreComercial)
        Me.GroupBox3.Controls.Add(Me.txtPROGIdmaquina)
        Me.GroupBox3.Controls.Add(Me.txtPROGNumeroSerie)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 202)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(511, 118)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datos del Programa"
        '
        'butComprobar
        '
        Me.butComprobar.Location = New System.Drawing.Point(414, 92)
        Me.butComprobar.Name = "butComprobar"
        Me.butComprobar.Size = New System.Drawing.Size(92, 23)
        Me.butComprobar.TabIndex = 4
        Me.butComprobar.Text = "Comprobar"
        Me.butComprobar.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 95)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(207, 13)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Clave de seguridad definitiva del programa"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(123, 55)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(185, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Nombre Comercial (Nombre del Local)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(327, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "ID máquina"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(124, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Número de Serie"
        '
        'txtPROGClaveSeguridad
        '
        Me.txtPROGClaveSeguridad.Location = New System.Drawing.Point(223, 92)
        Me.txtPROGClaveSeguridad.MaxLength = 15
        Me.txtPROGClaveSeguridad.Name = "txtPROGClaveSeguridad"
        Me.txtPROGClaveSeguridad.Size = New System.Drawing.Size(185, 20)
        Me.txtPROGClaveSeguridad.TabIndex = 3
        '
        'txtPROGNombreComercial
        '
        Me.txtPROGNombreComercial.Location = New System.Drawing.Point(126, 68)
        Me.txtPROGNombreComercial.MaxLength = 30
        Me.txtPROGNombreComercial.Name = "txtPROGNombreComercial"
        Me.txtPROGNombreComercial.Size = New System.Drawing.Size(379, 20)
        Me.txtPROGNombreComercial.TabIndex = 2
        '
        'txtPROGIdmaquina
        '
        Me.txtPROGIdmaquina.Location = New System.Drawing.Point(330, 32)
        Me.txtPROGIdmaquina.MaxLength = 13
        Me.txtPROGIdmaquina.Name = "txtPROGIdmaquina"
        Me.txtPROGIdmaquina.ReadOnly = True
        Me.txtPROGIdmaquina.Size = New System.Drawing.Size(153, 20)
        Me.txtPROGIdmaquina.TabIndex = 1
        '
        'txtPROGNumeroSerie
        '
        Me.txtPROGNumeroSerie.Location = New System.Drawing.Point(126, 32)
        Me.txtPROGNumeroSerie.MaxLength = 17
        Me.txtPROGNumeroSerie.Name = "txtPROGNumeroSerie"
        Me.txtPROGNumeroSerie.ReadOnly = True
        Me.txtPROGNumeroSerie.Size = New System.Drawing.Size(189, 20)
        Me.txtPROGNumeroSerie.TabIndex = 0
        '
        'butEnviarEmail
        '
        Me.butEnviarEmail.Location = New System.Drawing.Point(12, 439)
        Me.butEnviarEmail.Name = "butEnviarEmail"
        Me.butEnviarEmail.Size = New System.Drawing.Size(121, 40)
        Me.butEnviarEmail.TabIndex = 3
        Me.butEnviarEmail.Text = "Enviar datos de activación por internet"
        Me.butEnviarEmail.UseVisualStyleBackColor = True
        '
        'butEnviarFile
        '
        Me.butEnviarFile.Location = New System.Drawing.Point(135, 439)
        Me.butEnviarFile.Name = "butEnviarFile"
        Me.butEnviarFile.Size = New System.Drawing.Size(125, 40)
        Me.butEnviarFile.TabIndex = 5
        Me.butEnviarFile.Text = "Enviar datos de activación a fichero (Pendrive)"
        Me.butEnviarFile.UseVisualStyleBackColor = True
        '
        'butGrabarSalir
        '
        Me.butGrabarSalir.Location = New System.Drawing.Point(400, 439)
        Me.butGrabarSalir.Name = "butGrabarSalir"
        Me.butGrabarSalir.Size = New System.Drawing.Size(124, 40)
        Me.butGrabarSalir.TabIndex = 4
        Me.butGrabarSalir.Text = "Grabar datos y salir"
        Me.butGrabarSalir.UseVisualStyleBackColor = True
        '
        'lblConexionInternetColor
        '
        Me.lblConexionInternetColor.BackColor = System.Drawing.Color.Red
        Me.lblConexionInternetColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConexionInternetColor.ForeColor = System.Drawing.Color.White
        Me.lblConexionInternetColor.Location = New System.Drawing.Point(12, 482)
        Me.lblConexionInternetColor.Name = "lblConexionInternetColor"
        Me.lblConexionInternetColor.Size = New System.Drawing.Size(36, 21)
        Me.lblConexionInternetColor.TabIndex = 6
        Me.lblConexionInternetColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblConexionInternet
        '
        Me.lblConexionInternet.AutoSize = True
        Me.lblConexionInternet.BackColor = System.Drawing.SystemColors.Control
        Me.lblConexionInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConexionInternet.LinkColor = System.Drawing.Color.Blue
        Me.lblConexionInternet.Location = New System.Drawing.Point(54, 482)
        Me.lblConexionInternet.Name = "lblConexionInternet"
        Me.lblConexionInternet.Size = New System.Drawing.Size(194, 15)
        Me.lblConexionInternet.TabIndex = 7
        Me.lblConexionInternet.TabStop = True
        Me.lblConexionInternet.Text = "No existe conexión a Internet"
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.MyComputer
        '
        'butActivarTelefono
        '
        Me.butActivarTelefono.Location = New System.Drawing.Point(262, 439)
        Me.butActivarTelefono.Name = "butActivarTelefono"
        Me.butActivarTelefono.Size = New System.Drawing.Size(125, 40)
        Me.butActivarTelefono.TabIndex = 8
        Me.butActivarTelefono.Text = "Activar por teléfono"
        Me.butActivarTelefono.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 505)
        Me.Controls.Add(Me.butActivarTelefono)
        Me.Controls.Add(Me.lblConexionInternet)
        Me.Controls.Add(Me.lblConexionInternetColor)
        Me.Controls.Add(Me.butGrabarSalir)
        Me.Controls.Add(Me.butEnviarFile)
        Me.Controls.Add(Me.butEnviarEmail)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activación de Licencia de DalmeMex V8"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtProvincia As System.Windows.Forms.TextBox
    Friend WithEvents txtPoblacion As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoPostal As System.Windows.Forms.TextBox
    Friend WithEvents txtDireccion As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCorreoElectronico As System.Windows.Forms.TextBox
    Friend WithEvents txtTelefono As System.Windows.Forms.TextBox
    Friend WithEvents txtNIF As System.Windows.Forms.TextBox
    Friend WithEvents chkDIS As System.Windows.Forms.CheckBox
    Friend WithEvents txtDISCorreoElectronico As System.Windows.Forms.TextBox
    Friend WithEvents txtDISTelefono As System.Windows.Forms.TextBox
    Friend WithEvents txtDISNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPROGClaveSeguridad As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGNombreComercial As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGIdmaquina As System.Windows.Forms.TextBox
    Friend WithEvents txtPROGNumeroSerie As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents butEnviarEmail As System.Windows.Forms.Button
    Friend WithEvents butEnviarFile As System.Windows.Forms.Button
    Friend WithEvents butGrabarSalir As System.Windows.Forms.Button
    Friend WithEvents lblConexionInternetColor As System.Windows.Forms.Label
    Friend WithEvents lblConexionInternet As System.Windows.Forms.LinkLabel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents butActivarTelefono As System.Windows.Forms.Button
    Friend WithEvents butComprobar As System.Windows.Forms.Button

End Class
