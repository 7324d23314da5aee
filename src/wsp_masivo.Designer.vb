<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wsp_masivo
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wsp_masivo))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerdeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RojoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SinColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbxSinEnviar = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.lstNoexisten = New System.Windows.Forms.ListBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblusuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblcredito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblversion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbltotal = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.lblversion = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.nudTiempo = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtImagen = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.imgprevia = New System.Windows.Forms.PictureBox()
        Me.txtheightimagen = New System.Windows.Forms.TextBox()
        Me.txtwidthimagen = New System.Windows.Forms.TextBox()
        Me.lblPrevia = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnEliminarYaenviados = New System.Windows.Forms.Button()
        Me.lblmasi = New System.Windows.Forms.Label()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.imgwsp = New System.Windows.Forms.PictureBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudTiempo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgprevia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.imgwsp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Location = New System.Drawing.Point(6, 42)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(603, 224)
        Me.DataGridView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerdeToolStripMenuItem, Me.RojoToolStripMenuItem, Me.SinColorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(121, 70)
        '
        'VerdeToolStripMenuItem
        '
        Me.VerdeToolStripMenuItem.Name = "VerdeToolStripMenuItem"
        Me.VerdeToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.VerdeToolStripMenuItem.Text = "Verde"
        '
        'RojoToolStripMenuItem
        '
        Me.RojoToolStripMenuItem.Name = "RojoToolStripMenuItem"
        Me.RojoToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.RojoToolStripMenuItem.Text = "Rojo"
        '
        'SinColorToolStripMenuItem
        '
        Me.SinColorToolStripMenuItem.Name = "SinColorToolStripMenuItem"
        Me.SinColorToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.SinColorToolStripMenuItem.Text = "Sin color"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbxSinEnviar)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(162, 326)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(453, 170)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Control Masivo"
        '
        'cbxSinEnviar
        '
        Me.cbxSinEnviar.AutoSize = True
        Me.cbxSinEnviar.Location = New System.Drawing.Point(196, 147)
        Me.cbxSinEnviar.Name = "cbxSinEnviar"
        Me.cbxSinEnviar.Size = New System.Drawing.Size(129, 17)
        Me.cbxSinEnviar.TabIndex = 20
        Me.cbxSinEnviar.Text = "Solo enviar en blanco"
        Me.cbxSinEnviar.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(6, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(157, 54)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "NO MINIMIZAR " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NI REDIMENSIONAR" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "EL NAVEGADOR."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 18)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "NOTA: " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button5
        '
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatAppearance.BorderSize = 0
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.ForeColor = System.Drawing.Color.DarkGreen
        Me.Button5.Image = My.Resources.Resources.b3
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(320, 19)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(113, 116)
        Me.Button5.TabIndex = 15
        Me.Button5.Text = "CANCELAR ENVIO"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Yellow
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.DarkGreen
        Me.Button2.Image = My.Resources.Resources.b2
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button2.Location = New System.Drawing.Point(169, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 116)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Iniciar Envio"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(11, 298)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(154, 19)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "¿Enviar Archivo Media?"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(187, 267)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(69, 38)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "Examinar Media"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'lstNoexisten
        '
        Me.lstNoexisten.FormattingEnabled = True
        Me.lstNoexisten.Location = New System.Drawing.Point(6, 19)
        Me.lstNoexisten.Name = "lstNoexisten"
        Me.lstNoexisten.Size = New System.Drawing.Size(138, 134)
        Me.lstNoexisten.TabIndex = 9
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel3, Me.tlblusuario, Me.ToolStripStatusLabel1, Me.tlblcredito, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel5, Me.tslblversion})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(895, 30)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Stretch = False
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(50, 25)
        Me.ToolStripStatusLabel3.Text = "Usuario:"
        '
        'tlblusuario
        '
        Me.tlblusuario.Name = "tlblusuario"
        Me.tlblusuario.Size = New System.Drawing.Size(10, 25)
        Me.tlblusuario.Text = " "
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(105, 25)
        Me.ToolStripStatusLabel1.Text = "Credito de Envios: "
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tlblcredito
        '
        Me.tlblcredito.Font = New System.Drawing.Font("Segoe UI Semibold", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlblcredito.Name = "tlblcredito"
        Me.tlblcredito.Size = New System.Drawing.Size(23, 25)
        Me.tlblcredito.Text = "0"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(0, 25)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(552, 25)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.IsLink = True
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(121, 25)
        Me.ToolStripStatusLabel5.Text = "whatmas.talletia.example"
        '
        'tslblversion
        '
        Me.tslblversion.Name = "tslblversion"
        Me.tslblversion.Size = New System.Drawing.Size(19, 25)
        Me.tslblversion.Text = "v9"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstNoexisten)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 326)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(150, 170)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Nro No existe/No Enviado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 290)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Total: "
        '
        'lbltotal
        '
        Me.lbltotal.AutoSize = True
        Me.lbltotal.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltotal.Location = New System.Drawing.Point(83, 290)
        Me.lbltotal.Name = "lbltotal"
        Me.lbltotal.Size = New System.Drawing.Size(18, 19)
        Me.lbltotal.TabIndex = 14
        Me.lbltotal.Text = "0"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipTitle = "Talletia - WhatsApp"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'lblversion
        '
        Me.lblversion.AutoSize = True
        Me.lblversion.Location = New System.Drawing.Point(1405, 945)
        Me.lblversion.Name = "lblversion"
        Me.lblversion.Size = New System.Drawing.Size(39, 13)
        Me.lblversion.TabIndex = 15
        Me.lblversion.Text = "Label1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.nudTiempo)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtImagen)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.imgprevia)
        Me.GroupBox3.Controls.Add(Me.txtheightimagen)
        Me.GroupBox3.Controls.Add(Me.txtwidthimagen)
        Me.GroupBox3.Controls.Add(Me.lblPrevia)
        Me.GroupBox3.Controls.Add(Me.CheckBox1)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Location = New System.Drawing.Point(621, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(260, 493)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Enviar Imagen"
        '
        'nudTiempo
        '
        Me.nudTiempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudTiempo.Location = New System.Drawing.Point(210, 468)
        Me.nudTiempo.Maximum = New Decimal(New Integer() {160, 0, 0, 0})
        Me.nudTiempo.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudTiempo.Name = "nudTiempo"
        Me.nudTiempo.Size = New System.Drawing.Size(46, 20)
        Me.nudTiempo.TabIndex = 24
        Me.nudTiempo.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(140, 475)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 9)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Tiempo Envio(s):"
        '
        'txtImagen
        '
        Me.txtImagen.Location = New System.Drawing.Point(11, 270)
        Me.txtImagen.Name = "txtImagen"
        Me.txtImagen.Size = New System.Drawing.Size(170, 20)
        Me.txtImagen.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(65, 474)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 9)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "H:"
        Me.Label4.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 474)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(15, 9)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "W:"
        Me.Label3.Visible = False
        '
        'imgprevia
        '
        Me.imgprevia.Image = My.Resources.Resources.logoof
        Me.imgprevia.Location = New System.Drawing.Point(8, 15)
        Me.imgprevia.Name = "imgprevia"
        Me.imgprevia.Size = New System.Drawing.Size(247, 245)
        Me.imgprevia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgprevia.TabIndex = 18
        Me.imgprevia.TabStop = False
        '
        'txtheightimagen
        '
        Me.txtheightimagen.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtheightimagen.Location = New System.Drawing.Point(82, 469)
        Me.txtheightimagen.Margin = New System.Windows.Forms.Padding(1)
        Me.txtheightimagen.MaxLength = 4
        Me.txtheightimagen.Name = "txtheightimagen"
        Me.txtheightimagen.Size = New System.Drawing.Size(41, 18)
        Me.txtheightimagen.TabIndex = 11
        Me.txtheightimagen.Text = "458"
        Me.txtheightimagen.Visible = False
        '
        'txtwidthimagen
        '
        Me.txtwidthimagen.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtwidthimagen.Location = New System.Drawing.Point(25, 469)
        Me.txtwidthimagen.Margin = New System.Windows.Forms.Padding(1)
        Me.txtwidthimagen.MaxLength = 4
        Me.txtwidthimagen.Name = "txtwidthimagen"
        Me.txtwidthimagen.Size = New System.Drawing.Size(36, 18)
        Me.txtwidthimagen.TabIndex = 10
        Me.txtwidthimagen.Text = "458"
        Me.txtwidthimagen.Visible = False
        '
        'lblPrevia
        '
        Me.lblPrevia.AutoSize = True
        Me.lblPrevia.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrevia.Location = New System.Drawing.Point(11, 327)
        Me.lblPrevia.Name = "lblPrevia"
        Me.lblPrevia.Size = New System.Drawing.Size(0, 9)
        Me.lblPrevia.TabIndex = 9
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnEliminarYaenviados)
        Me.GroupBox4.Controls.Add(Me.lblmasi)
        Me.GroupBox4.Controls.Add(Me.DataGridView1)
        Me.GroupBox4.Controls.Add(Me.btnExcel)
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Controls.Add(Me.lbltotal)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(0, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(615, 317)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lista de números"
        '
        'btnEliminarYaenviados
        '
        Me.btnEliminarYaenviados.Location = New System.Drawing.Point(387, 10)
        Me.btnEliminarYaenviados.Name = "btnEliminarYaenviados"
        Me.btnEliminarYaenviados.Size = New System.Drawing.Size(222, 26)
        Me.btnEliminarYaenviados.TabIndex = 16
        Me.btnEliminarYaenviados.Text = "ELIMINAR ENVIADOS [VERDES]"
        Me.btnEliminarYaenviados.UseVisualStyleBackColor = True
        '
        'lblmasi
        '
        Me.lblmasi.AutoSize = True
        Me.lblmasi.Location = New System.Drawing.Point(370, 282)
        Me.lblmasi.Name = "lblmasi"
        Me.lblmasi.Size = New System.Drawing.Size(0, 13)
        Me.lblmasi.TabIndex = 15
        '
        'btnExcel
        '
        Me.btnExcel.Image = My.Resources.Resources.b44444
        Me.btnExcel.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnExcel.Location = New System.Drawing.Point(482, 272)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(122, 33)
        Me.btnExcel.TabIndex = 1
        Me.btnExcel.Text = "Examinar Excel"
        Me.btnExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.b2233
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Button3.Location = New System.Drawing.Point(185, 272)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(162, 33)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "Descargar Plantilla Excel"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'imgwsp
        '
        Me.imgwsp.Image = My.Resources.Resources.logoof
        Me.imgwsp.Location = New System.Drawing.Point(1041, 28)
        Me.imgwsp.Name = "imgwsp"
        Me.imgwsp.Size = New System.Drawing.Size(248, 242)
        Me.imgwsp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgwsp.TabIndex = 3
        Me.imgwsp.TabStop = False
        '
        'wsp_masivo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Menu
        Me.ClientSize = New System.Drawing.Size(895, 529)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblversion)
        Me.Controls.Add(Me.imgwsp)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "wsp_masivo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Envio Masivo WhatsApp - Talletia"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudTiempo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgprevia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.imgwsp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents btnExcel As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents imgwsp As PictureBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents OpenFileDialog2 As OpenFileDialog
    Friend WithEvents lstNoexisten As ListBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents tlblcredito As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents tlblusuario As ToolStripStatusLabel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lbltotal As Label
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents lblversion As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button5 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents lblPrevia As Label
    Friend WithEvents txtheightimagen As TextBox
    Friend WithEvents txtwidthimagen As TextBox
    Friend WithEvents imgprevia As PictureBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblmasi As Label
    Friend WithEvents txtImagen As TextBox
    Friend WithEvents nudTiempo As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents tslblversion As ToolStripStatusLabel
    Friend WithEvents btnEliminarYaenviados As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents VerdeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RojoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SinColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cbxSinEnviar As CheckBox
End Class
