<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtMbar As System.Windows.Forms.TextBox
    Friend WithEvents txtVolumen As System.Windows.Forms.TextBox
    Friend WithEvents txtTemperatur As System.Windows.Forms.TextBox
    Friend WithEvents txtDruck As System.Windows.Forms.TextBox
    Friend WithEvents txtCelcius As System.Windows.Forms.TextBox
    Friend WithEvents txtDurchmesser As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents radioBar As System.Windows.Forms.RadioButton
    Friend WithEvents radioMbar As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radioCelcius As System.Windows.Forms.RadioButton
    Friend WithEvents radioKelvin As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents radioLProM As System.Windows.Forms.RadioButton
    Friend WithEvents lblNorm As System.Windows.Forms.Label
    Friend WithEvents lblIso As System.Windows.Forms.Label
    Friend WithEvents lblVolBei As System.Windows.Forms.Label
    Friend WithEvents lblStandard As System.Windows.Forms.Label
    Friend WithEvents lblGeschwindigkeit As System.Windows.Forms.Label
    Friend WithEvents radioQmProH As System.Windows.Forms.RadioButton
    Friend WithEvents radioMproS As System.Windows.Forms.RadioButton
    Friend WithEvents radioKmProH As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtMbar = New System.Windows.Forms.TextBox
        Me.txtVolumen = New System.Windows.Forms.TextBox
        Me.txtTemperatur = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDruck = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.radioQmProH = New System.Windows.Forms.RadioButton
        Me.radioLProM = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCelcius = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtDurchmesser = New System.Windows.Forms.TextBox
        Me.radioMproS = New System.Windows.Forms.RadioButton
        Me.radioKmProH = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.radioBar = New System.Windows.Forms.RadioButton
        Me.radioMbar = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.radioCelcius = New System.Windows.Forms.RadioButton
        Me.radioKelvin = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.lblNorm = New System.Windows.Forms.Label
        Me.lblIso = New System.Windows.Forms.Label
        Me.lblVolBei = New System.Windows.Forms.Label
        Me.lblStandard = New System.Windows.Forms.Label
        Me.lblGeschwindigkeit = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(10, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 19)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "norm (DIN 1343)"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(10, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "(0°C, 1013,25mbar)"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(182, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(135, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "(20°C, 1013,25mbar)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(182, 177)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 19)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "standard (ANR)"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(346, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "(15°C, 1013,25mbar)"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(346, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 19)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "ISO 2533"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(10, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(134, 19)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "flow rate"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtMbar
        '
        Me.txtMbar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMbar.Location = New System.Drawing.Point(557, 196)
        Me.txtMbar.Name = "txtMbar"
        Me.txtMbar.Size = New System.Drawing.Size(57, 15)
        Me.txtMbar.TabIndex = 7
        Me.txtMbar.Text = "1013,25"
        Me.txtMbar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVolumen
        '
        Me.txtVolumen.Location = New System.Drawing.Point(154, 27)
        Me.txtVolumen.Name = "txtVolumen"
        Me.txtVolumen.Size = New System.Drawing.Size(106, 22)
        Me.txtVolumen.TabIndex = 0
        Me.txtVolumen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTemperatur
        '
        Me.txtTemperatur.Location = New System.Drawing.Point(154, 62)
        Me.txtTemperatur.Name = "txtTemperatur"
        Me.txtTemperatur.Size = New System.Drawing.Size(106, 22)
        Me.txtTemperatur.TabIndex = 2
        Me.txtTemperatur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(48, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 19)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "temperature"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDruck
        '
        Me.txtDruck.Location = New System.Drawing.Point(154, 98)
        Me.txtDruck.Name = "txtDruck"
        Me.txtDruck.Size = New System.Drawing.Size(106, 22)
        Me.txtDruck.TabIndex = 4
        Me.txtDruck.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(48, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 19)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "pressure"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'radioQmProH
        '
        Me.radioQmProH.Checked = True
        Me.radioQmProH.ForeColor = System.Drawing.Color.White
        Me.radioQmProH.Location = New System.Drawing.Point(3, 2)
        Me.radioQmProH.Name = "radioQmProH"
        Me.radioQmProH.Size = New System.Drawing.Size(64, 24)
        Me.radioQmProH.TabIndex = 0
        Me.radioQmProH.TabStop = True
        Me.radioQmProH.Text = "m³/h"
        '
        'radioLProM
        '
        Me.radioLProM.ForeColor = System.Drawing.Color.White
        Me.radioLProM.Location = New System.Drawing.Point(58, 2)
        Me.radioLProM.Name = "radioLProM"
        Me.radioLProM.Size = New System.Drawing.Size(67, 24)
        Me.radioLProM.TabIndex = 1
        Me.radioLProM.Text = "l/min"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(499, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 19)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "at"
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(10, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 19)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "at"
        '
        'txtCelcius
        '
        Me.txtCelcius.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCelcius.Location = New System.Drawing.Point(499, 196)
        Me.txtCelcius.Name = "txtCelcius"
        Me.txtCelcius.Size = New System.Drawing.Size(29, 15)
        Me.txtCelcius.TabIndex = 6
        Me.txtCelcius.Text = "0"
        Me.txtCelcius.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(614, 196)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(36, 15)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "mbar"
        '
        'Label13
        '
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(528, 196)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 15)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "°C,"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(10, 288)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(192, 19)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "pipe diameter in mm"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(10, 334)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(307, 19)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "velocity at norm conditions"
        '
        'txtDurchmesser
        '
        Me.txtDurchmesser.Location = New System.Drawing.Point(317, 288)
        Me.txtDurchmesser.Name = "txtDurchmesser"
        Me.txtDurchmesser.Size = New System.Drawing.Size(107, 22)
        Me.txtDurchmesser.TabIndex = 8
        Me.txtDurchmesser.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'radioMproS
        '
        Me.radioMproS.Checked = True
        Me.radioMproS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioMproS.ForeColor = System.Drawing.Color.White
        Me.radioMproS.Location = New System.Drawing.Point(0, -3)
        Me.radioMproS.Name = "radioMproS"
        Me.radioMproS.Size = New System.Drawing.Size(96, 21)
        Me.radioMproS.TabIndex = 0
        Me.radioMproS.TabStop = True
        Me.radioMproS.Text = "m/s"
        '
        'radioKmProH
        '
        Me.radioKmProH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radioKmProH.ForeColor = System.Drawing.Color.White
        Me.radioKmProH.Location = New System.Drawing.Point(0, 16)
        Me.radioKmProH.Name = "radioKmProH"
        Me.radioKmProH.Size = New System.Drawing.Size(67, 21)
        Me.radioKmProH.TabIndex = 1
        Me.radioKmProH.Text = "km/h"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radioLProM)
        Me.Panel1.Controls.Add(Me.radioQmProH)
        Me.Panel1.Location = New System.Drawing.Point(278, 27)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(133, 28)
        Me.Panel1.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radioBar)
        Me.Panel2.Controls.Add(Me.radioMbar)
        Me.Panel2.Location = New System.Drawing.Point(278, 98)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(120, 28)
        Me.Panel2.TabIndex = 5
        '
        'radioBar
        '
        Me.radioBar.Checked = True
        Me.radioBar.ForeColor = System.Drawing.Color.White
        Me.radioBar.Location = New System.Drawing.Point(3, 2)
        Me.radioBar.Name = "radioBar"
        Me.radioBar.Size = New System.Drawing.Size(55, 24)
        Me.radioBar.TabIndex = 0
        Me.radioBar.TabStop = True
        Me.radioBar.Text = "bar"
        '
        'radioMbar
        '
        Me.radioMbar.ForeColor = System.Drawing.Color.White
        Me.radioMbar.Location = New System.Drawing.Point(58, 2)
        Me.radioMbar.Name = "radioMbar"
        Me.radioMbar.Size = New System.Drawing.Size(61, 25)
        Me.radioMbar.TabIndex = 1
        Me.radioMbar.Text = "mbar"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.radioCelcius)
        Me.Panel3.Controls.Add(Me.radioKelvin)
        Me.Panel3.Location = New System.Drawing.Point(278, 62)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(120, 28)
        Me.Panel3.TabIndex = 3
        '
        'radioCelcius
        '
        Me.radioCelcius.Checked = True
        Me.radioCelcius.ForeColor = System.Drawing.Color.White
        Me.radioCelcius.Location = New System.Drawing.Point(3, 2)
        Me.radioCelcius.Name = "radioCelcius"
        Me.radioCelcius.Size = New System.Drawing.Size(47, 24)
        Me.radioCelcius.TabIndex = 0
        Me.radioCelcius.TabStop = True
        Me.radioCelcius.Text = "°C"
        '
        'radioKelvin
        '
        Me.radioKelvin.ForeColor = System.Drawing.Color.White
        Me.radioKelvin.Location = New System.Drawing.Point(58, 3)
        Me.radioKelvin.Name = "radioKelvin"
        Me.radioKelvin.Size = New System.Drawing.Size(47, 22)
        Me.radioKelvin.TabIndex = 1
        Me.radioKelvin.Text = "K"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.radioMproS)
        Me.Panel4.Controls.Add(Me.radioKmProH)
        Me.Panel4.Location = New System.Drawing.Point(442, 325)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(67, 37)
        Me.Panel4.TabIndex = 9
        '
        'lblNorm
        '
        Me.lblNorm.BackColor = System.Drawing.Color.LightGray
        Me.lblNorm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNorm.Location = New System.Drawing.Point(10, 214)
        Me.lblNorm.Name = "lblNorm"
        Me.lblNorm.Size = New System.Drawing.Size(134, 23)
        Me.lblNorm.TabIndex = 33
        Me.lblNorm.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIso
        '
        Me.lblIso.BackColor = System.Drawing.Color.LightGray
        Me.lblIso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIso.Location = New System.Drawing.Point(346, 214)
        Me.lblIso.Name = "lblIso"
        Me.lblIso.Size = New System.Drawing.Size(115, 23)
        Me.lblIso.TabIndex = 34
        Me.lblIso.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVolBei
        '
        Me.lblVolBei.BackColor = System.Drawing.Color.LightGray
        Me.lblVolBei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblVolBei.Location = New System.Drawing.Point(499, 214)
        Me.lblVolBei.Name = "lblVolBei"
        Me.lblVolBei.Size = New System.Drawing.Size(115, 23)
        Me.lblVolBei.TabIndex = 35
        Me.lblVolBei.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblStandard
        '
        Me.lblStandard.BackColor = System.Drawing.Color.LightGray
        Me.lblStandard.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStandard.Location = New System.Drawing.Point(182, 214)
        Me.lblStandard.Name = "lblStandard"
        Me.lblStandard.Size = New System.Drawing.Size(125, 23)
        Me.lblStandard.TabIndex = 36
        Me.lblStandard.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGeschwindigkeit
        '
        Me.lblGeschwindigkeit.BackColor = System.Drawing.Color.LightGray
        Me.lblGeschwindigkeit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGeschwindigkeit.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeschwindigkeit.Location = New System.Drawing.Point(317, 325)
        Me.lblGeschwindigkeit.Name = "lblGeschwindigkeit"
        Me.lblGeschwindigkeit.Size = New System.Drawing.Size(105, 37)
        Me.lblGeschwindigkeit.TabIndex = 37
        Me.lblGeschwindigkeit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(10, 150)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 18)
        Me.Label16.TabIndex = 38
        Me.Label16.Text = "flow rate in m³/h"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = Global.GasvolumenUmrechner.My.Resources.Resources.AlternateForWhite
        Me.PictureBox1.Location = New System.Drawing.Point(455, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(226, 85)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(157, Byte), Integer), CType(CType(167, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(690, 395)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblGeschwindigkeit)
        Me.Controls.Add(Me.lblStandard)
        Me.Controls.Add(Me.lblVolBei)
        Me.Controls.Add(Me.lblIso)
        Me.Controls.Add(Me.lblNorm)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtDurchmesser)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtCelcius)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDruck)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtTemperatur)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtVolumen)
        Me.Controls.Add(Me.txtMbar)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "GasFlowrateCalculator"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
