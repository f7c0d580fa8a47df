<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabelle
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
    Friend WithEvents btnTabAuslesen As System.Windows.Forms.Button
    Friend WithEvents mnuFensterZu As System.Windows.Forms.MenuItem
    Friend WithEvents txtTabName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblTabelle As System.Windows.Forms.Label
    Friend WithEvents btnTabEinspielen As System.Windows.Forms.Button
    Friend WithEvents btnTabLaden As System.Windows.Forms.Button
    Friend WithEvents btnTabSpeichern As System.Windows.Forms.Button
    Friend WithEvents opdOpenTabFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents svdSaveTabFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents dgrTabelle As System.Windows.Forms.DataGrid
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabelle))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFensterZu = New System.Windows.Forms.MenuItem
        Me.btnTabAuslesen = New System.Windows.Forms.Button
        Me.btnTabEinspielen = New System.Windows.Forms.Button
        Me.btnTabLaden = New System.Windows.Forms.Button
        Me.btnTabSpeichern = New System.Windows.Forms.Button
        Me.lblName = New System.Windows.Forms.Label
        Me.txtTabName = New System.Windows.Forms.TextBox
        Me.lblTabelle = New System.Windows.Forms.Label
        Me.dgrTabelle = New System.Windows.Forms.DataGrid
        Me.opdOpenTabFile = New System.Windows.Forms.OpenFileDialog
        Me.svdSaveTabFile = New System.Windows.Forms.SaveFileDialog
        CType(Me.dgrTabelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'btnTabAuslesen
        '
        Me.btnTabAuslesen.BackColor = System.Drawing.SystemColors.Control
        Me.btnTabAuslesen.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabAuslesen.Location = New System.Drawing.Point(326, 37)
        Me.btnTabAuslesen.Name = "btnTabAuslesen"
        Me.btnTabAuslesen.Size = New System.Drawing.Size(240, 37)
        Me.btnTabAuslesen.TabIndex = 0
        Me.btnTabAuslesen.Text = "Tabelle auslesen"
        Me.btnTabAuslesen.UseVisualStyleBackColor = False
        '
        'btnTabEinspielen
        '
        Me.btnTabEinspielen.BackColor = System.Drawing.SystemColors.Control
        Me.btnTabEinspielen.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabEinspielen.Location = New System.Drawing.Point(326, 83)
        Me.btnTabEinspielen.Name = "btnTabEinspielen"
        Me.btnTabEinspielen.Size = New System.Drawing.Size(240, 37)
        Me.btnTabEinspielen.TabIndex = 1
        Me.btnTabEinspielen.Text = "Tabelle einspielen"
        Me.btnTabEinspielen.UseVisualStyleBackColor = False
        '
        'btnTabLaden
        '
        Me.btnTabLaden.BackColor = System.Drawing.SystemColors.Control
        Me.btnTabLaden.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabLaden.Location = New System.Drawing.Point(326, 166)
        Me.btnTabLaden.Name = "btnTabLaden"
        Me.btnTabLaden.Size = New System.Drawing.Size(240, 37)
        Me.btnTabLaden.TabIndex = 2
        Me.btnTabLaden.Text = "Tabelle laden"
        Me.btnTabLaden.UseVisualStyleBackColor = False
        '
        'btnTabSpeichern
        '
        Me.btnTabSpeichern.BackColor = System.Drawing.SystemColors.Control
        Me.btnTabSpeichern.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabSpeichern.Location = New System.Drawing.Point(326, 212)
        Me.btnTabSpeichern.Name = "btnTabSpeichern"
        Me.btnTabSpeichern.Size = New System.Drawing.Size(240, 37)
        Me.btnTabSpeichern.TabIndex = 3
        Me.btnTabSpeichern.Text = "Tabelle speichern"
        Me.btnTabSpeichern.UseVisualStyleBackColor = False
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Location = New System.Drawing.Point(326, 323)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(77, 28)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "Name"
        '
        'txtTabName
        '
        Me.txtTabName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabName.Location = New System.Drawing.Point(326, 351)
        Me.txtTabName.MaxLength = 12
        Me.txtTabName.Name = "txtTabName"
        Me.txtTabName.Size = New System.Drawing.Size(240, 27)
        Me.txtTabName.TabIndex = 4
        '
        'lblTabelle
        '
        Me.lblTabelle.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelle.ForeColor = System.Drawing.Color.White
        Me.lblTabelle.Location = New System.Drawing.Point(19, 9)
        Me.lblTabelle.Name = "lblTabelle"
        Me.lblTabelle.Size = New System.Drawing.Size(144, 28)
        Me.lblTabelle.TabIndex = 9
        Me.lblTabelle.Text = "Tabelle"
        '
        'dgrTabelle
        '
        Me.dgrTabelle.AllowSorting = False
        Me.dgrTabelle.CaptionVisible = False
        Me.dgrTabelle.DataMember = ""
        Me.dgrTabelle.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgrTabelle.Location = New System.Drawing.Point(19, 37)
        Me.dgrTabelle.Name = "dgrTabelle"
        Me.dgrTabelle.PreferredColumnWidth = 60
        Me.dgrTabelle.Size = New System.Drawing.Size(279, 341)
        Me.dgrTabelle.TabIndex = 5
        '
        'opdOpenTabFile
        '
        Me.opdOpenTabFile.Filter = "PELSARIA-586 Tabellen (*.tab)|*.tab|Textdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        '
        'svdSaveTabFile
        '
        Me.svdSaveTabFile.Filter = "PELSARIA-586 Tabellen (*.tab)|*.tab|Textdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        '
        'frmTabelle
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(876, 515)
        Me.Controls.Add(Me.dgrTabelle)
        Me.Controls.Add(Me.lblTabelle)
        Me.Controls.Add(Me.txtTabName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnTabSpeichern)
        Me.Controls.Add(Me.btnTabLaden)
        Me.Controls.Add(Me.btnTabEinspielen)
        Me.Controls.Add(Me.btnTabAuslesen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmTabelle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SF-586a Kalibriertabelle"
        CType(Me.dgrTabelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
