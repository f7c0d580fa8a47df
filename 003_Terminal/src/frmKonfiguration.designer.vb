<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKonfiguration
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFensterZu As System.Windows.Forms.MenuItem
    Friend WithEvents btnKonfigAuslesen As System.Windows.Forms.Button
    Friend WithEvents btnKonfigEinspielen As System.Windows.Forms.Button
    Friend WithEvents btnKonfigLaden As System.Windows.Forms.Button
    Friend WithEvents btnKonfigSpeichern As System.Windows.Forms.Button
    Friend WithEvents opdOpenCfgFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents svdSaveCfgFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents lblKonfigurationDevice As System.Windows.Forms.Label
    Friend WithEvents rtbKonfigDevice As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbKonfigFile As System.Windows.Forms.RichTextBox
    Friend WithEvents rtbMeldungen As System.Windows.Forms.RichTextBox
    Friend WithEvents lblKonfigurationFile As System.Windows.Forms.Label
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnKonfigAuslesen = New System.Windows.Forms.Button
        Me.btnKonfigEinspielen = New System.Windows.Forms.Button
        Me.btnKonfigLaden = New System.Windows.Forms.Button
        Me.btnKonfigSpeichern = New System.Windows.Forms.Button
        Me.lblKonfigurationDevice = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFensterZu = New System.Windows.Forms.MenuItem
        Me.rtbKonfigDevice = New System.Windows.Forms.RichTextBox
        Me.opdOpenCfgFile = New System.Windows.Forms.OpenFileDialog
        Me.svdSaveCfgFile = New System.Windows.Forms.SaveFileDialog
        Me.rtbKonfigFile = New System.Windows.Forms.RichTextBox
        Me.lblKonfigurationFile = New System.Windows.Forms.Label
        Me.rtbMeldungen = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'btnKonfigAuslesen
        '
        Me.btnKonfigAuslesen.BackColor = System.Drawing.SystemColors.Control
        Me.btnKonfigAuslesen.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKonfigAuslesen.Location = New System.Drawing.Point(462, 42)
        Me.btnKonfigAuslesen.Name = "btnKonfigAuslesen"
        Me.btnKonfigAuslesen.Size = New System.Drawing.Size(240, 36)
        Me.btnKonfigAuslesen.TabIndex = 1
        Me.btnKonfigAuslesen.Text = "Konfiguration auslesen"
        Me.btnKonfigAuslesen.UseVisualStyleBackColor = False
        '
        'btnKonfigEinspielen
        '
        Me.btnKonfigEinspielen.BackColor = System.Drawing.SystemColors.Control
        Me.btnKonfigEinspielen.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKonfigEinspielen.Location = New System.Drawing.Point(462, 88)
        Me.btnKonfigEinspielen.Name = "btnKonfigEinspielen"
        Me.btnKonfigEinspielen.Size = New System.Drawing.Size(240, 37)
        Me.btnKonfigEinspielen.TabIndex = 2
        Me.btnKonfigEinspielen.Text = "Konfiguration einspielen"
        Me.btnKonfigEinspielen.UseVisualStyleBackColor = False
        '
        'btnKonfigLaden
        '
        Me.btnKonfigLaden.BackColor = System.Drawing.SystemColors.Control
        Me.btnKonfigLaden.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKonfigLaden.Location = New System.Drawing.Point(462, 171)
        Me.btnKonfigLaden.Name = "btnKonfigLaden"
        Me.btnKonfigLaden.Size = New System.Drawing.Size(240, 37)
        Me.btnKonfigLaden.TabIndex = 3
        Me.btnKonfigLaden.Text = "Konfiguration laden"
        Me.btnKonfigLaden.UseVisualStyleBackColor = False
        '
        'btnKonfigSpeichern
        '
        Me.btnKonfigSpeichern.BackColor = System.Drawing.SystemColors.Control
        Me.btnKonfigSpeichern.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnKonfigSpeichern.Location = New System.Drawing.Point(462, 217)
        Me.btnKonfigSpeichern.Name = "btnKonfigSpeichern"
        Me.btnKonfigSpeichern.Size = New System.Drawing.Size(240, 37)
        Me.btnKonfigSpeichern.TabIndex = 4
        Me.btnKonfigSpeichern.Text = "Konfiguration speichern"
        Me.btnKonfigSpeichern.UseVisualStyleBackColor = False
        '
        'lblKonfigurationDevice
        '
        Me.lblKonfigurationDevice.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKonfigurationDevice.ForeColor = System.Drawing.Color.White
        Me.lblKonfigurationDevice.Location = New System.Drawing.Point(19, 9)
        Me.lblKonfigurationDevice.Name = "lblKonfigurationDevice"
        Me.lblKonfigurationDevice.Size = New System.Drawing.Size(375, 28)
        Me.lblKonfigurationDevice.TabIndex = 10
        Me.lblKonfigurationDevice.Text = "Konfiguration Gerät"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFensterZu})
        '
        'mnuFensterZu
        '
        Me.mnuFensterZu.Index = 0
        Me.mnuFensterZu.Text = "&Fenster schließen"
        '
        'rtbKonfigDevice
        '
        Me.rtbKonfigDevice.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbKonfigDevice.Location = New System.Drawing.Point(10, 37)
        Me.rtbKonfigDevice.Name = "rtbKonfigDevice"
        Me.rtbKonfigDevice.ReadOnly = True
        Me.rtbKonfigDevice.Size = New System.Drawing.Size(450, 535)
        Me.rtbKonfigDevice.TabIndex = 11
        Me.rtbKonfigDevice.Text = ""
        '
        'rtbKonfigFile
        '
        Me.rtbKonfigFile.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbKonfigFile.Location = New System.Drawing.Point(706, 37)
        Me.rtbKonfigFile.Name = "rtbKonfigFile"
        Me.rtbKonfigFile.ReadOnly = True
        Me.rtbKonfigFile.Size = New System.Drawing.Size(450, 535)
        Me.rtbKonfigFile.TabIndex = 13
        Me.rtbKonfigFile.Text = ""
        '
        'lblKonfigurationFile
        '
        Me.lblKonfigurationFile.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKonfigurationFile.ForeColor = System.Drawing.Color.White
        Me.lblKonfigurationFile.Location = New System.Drawing.Point(721, 9)
        Me.lblKonfigurationFile.Name = "lblKonfigurationFile"
        Me.lblKonfigurationFile.Size = New System.Drawing.Size(365, 28)
        Me.lblKonfigurationFile.TabIndex = 14
        Me.lblKonfigurationFile.Text = "Konfiguration aus Datei"
        '
        'rtbMeldungen
        '
        Me.rtbMeldungen.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.rtbMeldungen.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbMeldungen.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMeldungen.Location = New System.Drawing.Point(466, 261)
        Me.rtbMeldungen.Name = "rtbMeldungen"
        Me.rtbMeldungen.Size = New System.Drawing.Size(237, 296)
        Me.rtbMeldungen.TabIndex = 16
        Me.rtbMeldungen.Text = ""
        '
        'frmKonfiguration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1167, 583)
        Me.Controls.Add(Me.rtbMeldungen)
        Me.Controls.Add(Me.lblKonfigurationFile)
        Me.Controls.Add(Me.rtbKonfigFile)
        Me.Controls.Add(Me.rtbKonfigDevice)
        Me.Controls.Add(Me.lblKonfigurationDevice)
        Me.Controls.Add(Me.btnKonfigSpeichern)
        Me.Controls.Add(Me.btnKonfigLaden)
        Me.Controls.Add(Me.btnKonfigEinspielen)
        Me.Controls.Add(Me.btnKonfigAuslesen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Menu = Me.MainMenu1
        Me.Name = "frmKonfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Konfiguration"
        Me.ResumeLayout(False)

    End Sub

End Class
