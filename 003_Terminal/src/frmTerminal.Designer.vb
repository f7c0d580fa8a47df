Partial Class frmTerminal

    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnRechts As System.Windows.Forms.Button
    Friend WithEvents btnLinks As System.Windows.Forms.Button
    Friend WithEvents btnOben As System.Windows.Forms.Button
    Friend WithEvents btnUnten As System.Windows.Forms.Button
    Friend WithEvents btnMal As System.Windows.Forms.Button
    Friend WithEvents btnGeteilt As System.Windows.Forms.Button
    Friend WithEvents btnPlus As System.Windows.Forms.Button
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents btnFeins As System.Windows.Forms.Button
    Friend WithEvents btnFsechs As System.Windows.Forms.Button
    Friend WithEvents btnFzehn As System.Windows.Forms.Button
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents cboPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblBaudrate As System.Windows.Forms.Label
    Friend WithEvents lblAdresse As System.Windows.Forms.Label
    Friend WithEvents cboBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents cboAdresse As System.Windows.Forms.ComboBox
    Friend WithEvents lblLastLog As System.Windows.Forms.Label
    Friend WithEvents lblLogTemperatur As System.Windows.Forms.Label
    Friend WithEvents lblLogMasseStrom As System.Windows.Forms.Label
    Friend WithEvents lblLogZeit As System.Windows.Forms.Label
    Friend WithEvents lblH As System.Windows.Forms.Label
    Friend WithEvents lblS As System.Windows.Forms.Label
    Friend WithEvents cboStunde As System.Windows.Forms.ComboBox
    Friend WithEvents cboSekunde As System.Windows.Forms.ComboBox
    Friend WithEvents cboMinute As System.Windows.Forms.ComboBox
    Friend WithEvents btnLogPause As System.Windows.Forms.Button
    Friend WithEvents lblLogIntervall As System.Windows.Forms.Label
    Friend WithEvents btnLogStop As System.Windows.Forms.Button
    Friend WithEvents btnLogStart As System.Windows.Forms.Button
    Friend WithEvents lblM As System.Windows.Forms.Label
    Friend WithEvents comComm As AxMSCommLib.AxMSComm
    Friend WithEvents grbLogger As System.Windows.Forms.GroupBox
    Friend WithEvents lblLogVolumenMenge As System.Windows.Forms.Label
    Friend WithEvents lblLogMasseMenge As System.Windows.Forms.Label
    Friend WithEvents lblLogVolumenStrom As System.Windows.Forms.Label
    Friend WithEvents grbConfiguration As System.Windows.Forms.GroupBox
    Friend WithEvents lblNextLogIn As System.Windows.Forms.Label
    Friend WithEvents pnlLogAnzeigen As System.Windows.Forms.Panel
    Friend WithEvents lblTimeToNextLog As System.Windows.Forms.Label
    Friend WithEvents lblGeraeteTyp As System.Windows.Forms.Label
    Friend WithEvents lblZeile1 As System.Windows.Forms.Label
    Friend WithEvents lblZeile2 As System.Windows.Forms.Label
    Friend WithEvents lblZeile3 As System.Windows.Forms.Label
    Friend WithEvents lblZeile4 As System.Windows.Forms.Label
    Friend WithEvents lblKalibrierTabelle As System.Windows.Forms.Label
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents tmrEmpfangsAbbruch As System.Windows.Forms.Timer
    Friend WithEvents grbTerminal As System.Windows.Forms.GroupBox
    Friend WithEvents tmrDisplaySenden As System.Windows.Forms.Timer
    Friend WithEvents tmrSekundenTakt As System.Windows.Forms.Timer
    Friend WithEvents prbBefehlsFortschritt As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuPBenden As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKStarten As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKAnhalten As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTabelle As System.Windows.Forms.MenuItem
    Friend WithEvents svdSaveLogFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblLogGeschwindigkeit As System.Windows.Forms.Label
    Friend WithEvents mnuVCF As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tmrdisplay As System.Windows.Forms.Timer
    Friend WithEvents mnuKonfiguration As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTerminal))
        Me.tmrSekundenTakt = New System.Windows.Forms.Timer(Me.components)
        Me.lblZeile1 = New System.Windows.Forms.Label()
        Me.lblZeile2 = New System.Windows.Forms.Label()
        Me.lblZeile3 = New System.Windows.Forms.Label()
        Me.lblZeile4 = New System.Windows.Forms.Label()
        Me.btnRechts = New System.Windows.Forms.Button()
        Me.btnLinks = New System.Windows.Forms.Button()
        Me.btnOben = New System.Windows.Forms.Button()
        Me.btnUnten = New System.Windows.Forms.Button()
        Me.btnMal = New System.Windows.Forms.Button()
        Me.btnGeteilt = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnFeins = New System.Windows.Forms.Button()
        Me.btnFsechs = New System.Windows.Forms.Button()
        Me.btnFzehn = New System.Windows.Forms.Button()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.lblBaudrate = New System.Windows.Forms.Label()
        Me.lblAdresse = New System.Windows.Forms.Label()
        Me.cboBaudrate = New System.Windows.Forms.ComboBox()
        Me.cboAdresse = New System.Windows.Forms.ComboBox()
        Me.lblLastLog = New System.Windows.Forms.Label()
        Me.lblLogTemperatur = New System.Windows.Forms.Label()
        Me.lblLogVolumenMenge = New System.Windows.Forms.Label()
        Me.lblLogMasseMenge = New System.Windows.Forms.Label()
        Me.lblLogVolumenStrom = New System.Windows.Forms.Label()
        Me.lblLogMasseStrom = New System.Windows.Forms.Label()
        Me.lblLogZeit = New System.Windows.Forms.Label()
        Me.lblH = New System.Windows.Forms.Label()
        Me.lblS = New System.Windows.Forms.Label()
        Me.cboStunde = New System.Windows.Forms.ComboBox()
        Me.cboSekunde = New System.Windows.Forms.ComboBox()
        Me.cboMinute = New System.Windows.Forms.ComboBox()
        Me.btnLogPause = New System.Windows.Forms.Button()
        Me.lblLogIntervall = New System.Windows.Forms.Label()
        Me.btnLogStop = New System.Windows.Forms.Button()
        Me.btnLogStart = New System.Windows.Forms.Button()
        Me.lblM = New System.Windows.Forms.Label()
        Me.tmrDisplaySenden = New System.Windows.Forms.Timer(Me.components)
        Me.grbTerminal = New System.Windows.Forms.GroupBox()
        Me.prbBefehlsFortschritt = New System.Windows.Forms.ProgressBar()
        Me.grbLogger = New System.Windows.Forms.GroupBox()
        Me.pnlLogAnzeigen = New System.Windows.Forms.Panel()
        Me.lblLogGeschwindigkeit = New System.Windows.Forms.Label()
        Me.lblTimeToNextLog = New System.Windows.Forms.Label()
        Me.lblNextLogIn = New System.Windows.Forms.Label()
        Me.grbConfiguration = New System.Windows.Forms.GroupBox()
        Me.svdSaveLogFile = New System.Windows.Forms.SaveFileDialog()
        Me.lblGeraeteTyp = New System.Windows.Forms.Label()
        Me.lblKalibrierTabelle = New System.Windows.Forms.Label()
        Me.tmrEmpfangsAbbruch = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuPBenden = New System.Windows.Forms.MenuItem()
        Me.mnuKStarten = New System.Windows.Forms.MenuItem()
        Me.mnuKAnhalten = New System.Windows.Forms.MenuItem()
        Me.mnuTabelle = New System.Windows.Forms.MenuItem()
        Me.mnuKonfiguration = New System.Windows.Forms.MenuItem()
        Me.mnuVCF = New System.Windows.Forms.MenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tmrdisplay = New System.Windows.Forms.Timer(Me.components)
        Me.comComm = New AxMSCommLib.AxMSComm()
        Me.grbTerminal.SuspendLayout()
        Me.grbLogger.SuspendLayout()
        Me.pnlLogAnzeigen.SuspendLayout()
        Me.grbConfiguration.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comComm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrSekundenTakt
        '
        Me.tmrSekundenTakt.Enabled = True
        Me.tmrSekundenTakt.Interval = 1000
        '
        'lblZeile1
        '
        Me.lblZeile1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblZeile1, "lblZeile1")
        Me.lblZeile1.ForeColor = System.Drawing.Color.Black
        Me.lblZeile1.Name = "lblZeile1"
        '
        'lblZeile2
        '
        Me.lblZeile2.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblZeile2, "lblZeile2")
        Me.lblZeile2.ForeColor = System.Drawing.Color.Black
        Me.lblZeile2.Name = "lblZeile2"
        '
        'lblZeile3
        '
        Me.lblZeile3.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblZeile3, "lblZeile3")
        Me.lblZeile3.ForeColor = System.Drawing.Color.Black
        Me.lblZeile3.Name = "lblZeile3"
        '
        'lblZeile4
        '
        Me.lblZeile4.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblZeile4, "lblZeile4")
        Me.lblZeile4.ForeColor = System.Drawing.Color.Black
        Me.lblZeile4.Name = "lblZeile4"
        '
        'btnRechts
        '
        Me.btnRechts.BackColor = System.Drawing.Color.White
        Me.btnRechts.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnRechts, "btnRechts")
        Me.btnRechts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnRechts.Name = "btnRechts"
        Me.btnRechts.UseVisualStyleBackColor = False
        '
        'btnLinks
        '
        Me.btnLinks.BackColor = System.Drawing.Color.White
        Me.btnLinks.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnLinks, "btnLinks")
        Me.btnLinks.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnLinks.Name = "btnLinks"
        Me.btnLinks.UseVisualStyleBackColor = False
        '
        'btnOben
        '
        Me.btnOben.BackColor = System.Drawing.Color.White
        Me.btnOben.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnOben, "btnOben")
        Me.btnOben.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnOben.Name = "btnOben"
        Me.btnOben.UseVisualStyleBackColor = False
        '
        'btnUnten
        '
        Me.btnUnten.BackColor = System.Drawing.Color.White
        Me.btnUnten.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnUnten, "btnUnten")
        Me.btnUnten.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnUnten.Name = "btnUnten"
        Me.btnUnten.UseVisualStyleBackColor = False
        '
        'btnMal
        '
        Me.btnMal.BackColor = System.Drawing.Color.White
        Me.btnMal.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnMal, "btnMal")
        Me.btnMal.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnMal.Name = "btnMal"
        Me.btnMal.UseVisualStyleBackColor = False
        '
        'btnGeteilt
        '
        Me.btnGeteilt.BackColor = System.Drawing.Color.White
        Me.btnGeteilt.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnGeteilt, "btnGeteilt")
        Me.btnGeteilt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnGeteilt.Name = "btnGeteilt"
        Me.btnGeteilt.UseVisualStyleBackColor = False
        '
        'btnPlus
        '
        Me.btnPlus.BackColor = System.Drawing.Color.White
        Me.btnPlus.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnPlus, "btnPlus")
        Me.btnPlus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.UseVisualStyleBackColor = False
        '
        'btnMinus
        '
        Me.btnMinus.BackColor = System.Drawing.Color.White
        Me.btnMinus.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnMinus, "btnMinus")
        Me.btnMinus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.UseVisualStyleBackColor = False
        '
        'btnFeins
        '
        Me.btnFeins.BackColor = System.Drawing.Color.White
        Me.btnFeins.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnFeins, "btnFeins")
        Me.btnFeins.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnFeins.Name = "btnFeins"
        Me.btnFeins.UseVisualStyleBackColor = False
        '
        'btnFsechs
        '
        Me.btnFsechs.BackColor = System.Drawing.Color.White
        Me.btnFsechs.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnFsechs, "btnFsechs")
        Me.btnFsechs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnFsechs.Name = "btnFsechs"
        Me.btnFsechs.UseVisualStyleBackColor = False
        '
        'btnFzehn
        '
        Me.btnFzehn.BackColor = System.Drawing.Color.White
        Me.btnFzehn.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnFzehn, "btnFzehn")
        Me.btnFzehn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnFzehn.Name = "btnFzehn"
        Me.btnFzehn.UseVisualStyleBackColor = False
        '
        'btnEnter
        '
        Me.btnEnter.BackColor = System.Drawing.Color.White
        Me.btnEnter.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnEnter, "btnEnter")
        Me.btnEnter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(35, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.UseVisualStyleBackColor = False
        '
        'cboPort
        '
        Me.cboPort.BackColor = System.Drawing.Color.White
        Me.cboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPort.DropDownWidth = 72
        resources.ApplyResources(Me.cboPort, "cboPort")
        Me.cboPort.Name = "cboPort"
        '
        'lblPort
        '
        Me.lblPort.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPort.Name = "lblPort"
        '
        'lblBaudrate
        '
        Me.lblBaudrate.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        resources.ApplyResources(Me.lblBaudrate, "lblBaudrate")
        Me.lblBaudrate.ForeColor = System.Drawing.Color.White
        Me.lblBaudrate.Name = "lblBaudrate"
        '
        'lblAdresse
        '
        Me.lblAdresse.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        resources.ApplyResources(Me.lblAdresse, "lblAdresse")
        Me.lblAdresse.ForeColor = System.Drawing.Color.White
        Me.lblAdresse.Name = "lblAdresse"
        '
        'cboBaudrate
        '
        Me.cboBaudrate.BackColor = System.Drawing.Color.White
        Me.cboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaudrate.DropDownWidth = 72
        resources.ApplyResources(Me.cboBaudrate, "cboBaudrate")
        Me.cboBaudrate.Name = "cboBaudrate"
        '
        'cboAdresse
        '
        Me.cboAdresse.BackColor = System.Drawing.Color.White
        Me.cboAdresse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboAdresse, "cboAdresse")
        Me.cboAdresse.Name = "cboAdresse"
        '
        'lblLastLog
        '
        Me.lblLastLog.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLastLog, "lblLastLog")
        Me.lblLastLog.Name = "lblLastLog"
        '
        'lblLogTemperatur
        '
        Me.lblLogTemperatur.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogTemperatur, "lblLogTemperatur")
        Me.lblLogTemperatur.Name = "lblLogTemperatur"
        '
        'lblLogVolumenMenge
        '
        Me.lblLogVolumenMenge.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogVolumenMenge, "lblLogVolumenMenge")
        Me.lblLogVolumenMenge.Name = "lblLogVolumenMenge"
        '
        'lblLogMasseMenge
        '
        Me.lblLogMasseMenge.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogMasseMenge, "lblLogMasseMenge")
        Me.lblLogMasseMenge.Name = "lblLogMasseMenge"
        '
        'lblLogVolumenStrom
        '
        Me.lblLogVolumenStrom.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogVolumenStrom, "lblLogVolumenStrom")
        Me.lblLogVolumenStrom.Name = "lblLogVolumenStrom"
        '
        'lblLogMasseStrom
        '
        Me.lblLogMasseStrom.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogMasseStrom, "lblLogMasseStrom")
        Me.lblLogMasseStrom.Name = "lblLogMasseStrom"
        '
        'lblLogZeit
        '
        Me.lblLogZeit.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogZeit, "lblLogZeit")
        Me.lblLogZeit.Name = "lblLogZeit"
        '
        'lblH
        '
        resources.ApplyResources(Me.lblH, "lblH")
        Me.lblH.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblH.Name = "lblH"
        '
        'lblS
        '
        resources.ApplyResources(Me.lblS, "lblS")
        Me.lblS.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblS.Name = "lblS"
        '
        'cboStunde
        '
        Me.cboStunde.BackColor = System.Drawing.Color.White
        Me.cboStunde.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboStunde, "cboStunde")
        Me.cboStunde.Name = "cboStunde"
        '
        'cboSekunde
        '
        Me.cboSekunde.BackColor = System.Drawing.Color.White
        Me.cboSekunde.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboSekunde, "cboSekunde")
        Me.cboSekunde.Name = "cboSekunde"
        '
        'cboMinute
        '
        Me.cboMinute.BackColor = System.Drawing.Color.White
        Me.cboMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboMinute, "cboMinute")
        Me.cboMinute.Name = "cboMinute"
        '
        'btnLogPause
        '
        Me.btnLogPause.BackColor = System.Drawing.Color.Yellow
        resources.ApplyResources(Me.btnLogPause, "btnLogPause")
        Me.btnLogPause.Name = "btnLogPause"
        Me.btnLogPause.UseVisualStyleBackColor = False
        '
        'lblLogIntervall
        '
        Me.lblLogIntervall.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        resources.ApplyResources(Me.lblLogIntervall, "lblLogIntervall")
        Me.lblLogIntervall.Name = "lblLogIntervall"
        '
        'btnLogStop
        '
        Me.btnLogStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btnLogStop, "btnLogStop")
        Me.btnLogStop.Name = "btnLogStop"
        Me.btnLogStop.UseVisualStyleBackColor = False
        '
        'btnLogStart
        '
        Me.btnLogStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        resources.ApplyResources(Me.btnLogStart, "btnLogStart")
        Me.btnLogStart.Name = "btnLogStart"
        Me.btnLogStart.UseVisualStyleBackColor = False
        '
        'lblM
        '
        resources.ApplyResources(Me.lblM, "lblM")
        Me.lblM.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.lblM.Name = "lblM"
        '
        'tmrDisplaySenden
        '
        Me.tmrDisplaySenden.Interval = 3000
        '
        'grbTerminal
        '
        Me.grbTerminal.BackColor = System.Drawing.Color.Transparent
        Me.grbTerminal.Controls.Add(Me.prbBefehlsFortschritt)
        Me.grbTerminal.Controls.Add(Me.btnFsechs)
        Me.grbTerminal.Controls.Add(Me.lblZeile1)
        Me.grbTerminal.Controls.Add(Me.btnEnter)
        Me.grbTerminal.Controls.Add(Me.lblZeile2)
        Me.grbTerminal.Controls.Add(Me.lblZeile3)
        Me.grbTerminal.Controls.Add(Me.lblZeile4)
        Me.grbTerminal.Controls.Add(Me.btnRechts)
        Me.grbTerminal.Controls.Add(Me.btnLinks)
        Me.grbTerminal.Controls.Add(Me.btnFzehn)
        Me.grbTerminal.Controls.Add(Me.btnOben)
        Me.grbTerminal.Controls.Add(Me.btnUnten)
        Me.grbTerminal.Controls.Add(Me.btnMal)
        Me.grbTerminal.Controls.Add(Me.btnGeteilt)
        Me.grbTerminal.Controls.Add(Me.btnPlus)
        Me.grbTerminal.Controls.Add(Me.btnMinus)
        Me.grbTerminal.Controls.Add(Me.btnFeins)
        resources.ApplyResources(Me.grbTerminal, "grbTerminal")
        Me.grbTerminal.ForeColor = System.Drawing.Color.White
        Me.grbTerminal.Name = "grbTerminal"
        Me.grbTerminal.TabStop = False
        '
        'prbBefehlsFortschritt
        '
        Me.prbBefehlsFortschritt.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.prbBefehlsFortschritt, "prbBefehlsFortschritt")
        Me.prbBefehlsFortschritt.Name = "prbBefehlsFortschritt"
        '
        'grbLogger
        '
        Me.grbLogger.BackColor = System.Drawing.Color.Transparent
        Me.grbLogger.Controls.Add(Me.pnlLogAnzeigen)
        Me.grbLogger.Controls.Add(Me.lblH)
        Me.grbLogger.Controls.Add(Me.lblS)
        Me.grbLogger.Controls.Add(Me.cboStunde)
        Me.grbLogger.Controls.Add(Me.cboSekunde)
        Me.grbLogger.Controls.Add(Me.cboMinute)
        Me.grbLogger.Controls.Add(Me.lblLogIntervall)
        Me.grbLogger.Controls.Add(Me.btnLogStop)
        Me.grbLogger.Controls.Add(Me.btnLogStart)
        Me.grbLogger.Controls.Add(Me.lblM)
        Me.grbLogger.Controls.Add(Me.btnLogPause)
        Me.grbLogger.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.grbLogger, "grbLogger")
        Me.grbLogger.Name = "grbLogger"
        Me.grbLogger.TabStop = False
        '
        'pnlLogAnzeigen
        '
        Me.pnlLogAnzeigen.BackColor = System.Drawing.SystemColors.Control
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogGeschwindigkeit)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLastLog)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogTemperatur)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogVolumenMenge)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogMasseMenge)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogVolumenStrom)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogMasseStrom)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblLogZeit)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblTimeToNextLog)
        Me.pnlLogAnzeigen.Controls.Add(Me.lblNextLogIn)
        resources.ApplyResources(Me.pnlLogAnzeigen, "pnlLogAnzeigen")
        Me.pnlLogAnzeigen.Name = "pnlLogAnzeigen"
        '
        'lblLogGeschwindigkeit
        '
        Me.lblLogGeschwindigkeit.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblLogGeschwindigkeit, "lblLogGeschwindigkeit")
        Me.lblLogGeschwindigkeit.Name = "lblLogGeschwindigkeit"
        '
        'lblTimeToNextLog
        '
        Me.lblTimeToNextLog.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblTimeToNextLog, "lblTimeToNextLog")
        Me.lblTimeToNextLog.Name = "lblTimeToNextLog"
        '
        'lblNextLogIn
        '
        Me.lblNextLogIn.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblNextLogIn, "lblNextLogIn")
        Me.lblNextLogIn.Name = "lblNextLogIn"
        '
        'grbConfiguration
        '
        Me.grbConfiguration.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.grbConfiguration.Controls.Add(Me.cboBaudrate)
        Me.grbConfiguration.Controls.Add(Me.cboAdresse)
        Me.grbConfiguration.Controls.Add(Me.cboPort)
        Me.grbConfiguration.Controls.Add(Me.lblPort)
        Me.grbConfiguration.Controls.Add(Me.lblBaudrate)
        Me.grbConfiguration.Controls.Add(Me.lblAdresse)
        Me.grbConfiguration.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        resources.ApplyResources(Me.grbConfiguration, "grbConfiguration")
        Me.grbConfiguration.ForeColor = System.Drawing.Color.White
        Me.grbConfiguration.Name = "grbConfiguration"
        Me.grbConfiguration.TabStop = False
        '
        'svdSaveLogFile
        '
        Me.svdSaveLogFile.FileName = "Log.csv"
        resources.ApplyResources(Me.svdSaveLogFile, "svdSaveLogFile")
        '
        'lblGeraeteTyp
        '
        Me.lblGeraeteTyp.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.lblGeraeteTyp, "lblGeraeteTyp")
        Me.lblGeraeteTyp.ForeColor = System.Drawing.Color.White
        Me.lblGeraeteTyp.Name = "lblGeraeteTyp"
        '
        'lblKalibrierTabelle
        '
        Me.lblKalibrierTabelle.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.lblKalibrierTabelle, "lblKalibrierTabelle")
        Me.lblKalibrierTabelle.ForeColor = System.Drawing.Color.White
        Me.lblKalibrierTabelle.Name = "lblKalibrierTabelle"
        '
        'tmrEmpfangsAbbruch
        '
        Me.tmrEmpfangsAbbruch.Interval = 2000
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPBenden, Me.mnuKStarten, Me.mnuKAnhalten, Me.mnuTabelle, Me.mnuKonfiguration, Me.mnuVCF})
        '
        'mnuPBenden
        '
        Me.mnuPBenden.Index = 0
        resources.ApplyResources(Me.mnuPBenden, "mnuPBenden")
        '
        'mnuKStarten
        '
        Me.mnuKStarten.Index = 1
        resources.ApplyResources(Me.mnuKStarten, "mnuKStarten")
        '
        'mnuKAnhalten
        '
        Me.mnuKAnhalten.Index = 2
        resources.ApplyResources(Me.mnuKAnhalten, "mnuKAnhalten")
        '
        'mnuTabelle
        '
        Me.mnuTabelle.Index = 3
        resources.ApplyResources(Me.mnuTabelle, "mnuTabelle")
        '
        'mnuKonfiguration
        '
        Me.mnuKonfiguration.Index = 4
        resources.ApplyResources(Me.mnuKonfiguration, "mnuKonfiguration")
        '
        'mnuVCF
        '
        Me.mnuVCF.Index = 5
        resources.ApplyResources(Me.mnuVCF, "mnuVCF")
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.PELSARIA_White_Logo_PNG
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'tmrdisplay
        '
        Me.tmrdisplay.Interval = 50000
        '
        'comComm
        '
        resources.ApplyResources(Me.comComm, "comComm")
        Me.comComm.Name = "comComm"
        Me.comComm.OcxState = CType(resources.GetObject("comComm.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'frmTerminal
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(48, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.Controls.Add(Me.grbTerminal)
        Me.Controls.Add(Me.grbLogger)
        Me.Controls.Add(Me.grbConfiguration)
        Me.Controls.Add(Me.lblKalibrierTabelle)
        Me.Controls.Add(Me.lblGeraeteTyp)
        Me.Controls.Add(Me.comComm)
        Me.Controls.Add(Me.PictureBox1)
        Me.ForeColor = System.Drawing.SystemColors.InfoText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu
        Me.Name = "frmTerminal"
        Me.grbTerminal.ResumeLayout(False)
        Me.grbLogger.ResumeLayout(False)
        Me.grbLogger.PerformLayout()
        Me.pnlLogAnzeigen.ResumeLayout(False)
        Me.grbConfiguration.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comComm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
