' Lets the user read a device's calibration table into a three-column grid (row number, flow,
' power), edit it, write it back to the device, and load or save it as a text file. Reading and
' writing both fill the shared frmTerminal.befehl array with one command per slot and put the
' routine that handles each reply at the same index in frmTerminal.verarbeitung. The list then
' goes to SendeBufferSchreiben, and reply fields are taken from frmTerminal.geraeteDatensatz.
' isBusy disables every button and blocks closing until the routine for the last command runs. The
' terminal's display timer stays off while the window is open.
Imports System.ComponentModel
Public Class frmTabelle

#Region "Deklarationen"

    Private Const BEFEHLtABzEILElESEN As String = "kt?"     ' Befehl zum Auslesen der Kalibriertabelle

    Private Const BEFEHLtABzEILEeINSPIELEN As String = "kt:"     ' Befehl zum Einspielen der Kalibriertabelle
    Private Const BEFEHLtABnAMEeINSPIELEN As String = "kt:n\"   ' Beispiel "kt:n\585_12_31.tab"
    Private Const BEFEHLtABkOPIEREN As String = "cp"            ' Befehl zum Kopieren in nichtflüchtigen Speicher



    ''' <summary>
    ''' Grid data source. Its three columns are added in DataGridFormatieren, and its name must
    ''' match the table style's MappingName.
    ''' </summary>
    Private tabelle As New DataTable("Tabelle")
    Private zeile As DataRow
    ''' <summary>
    ''' Row count at the last renumbering. The cell-change handler renumbers when the table has
    ''' grown past it.
    ''' </summary>
    Private zeilenAnzahl As Integer
    ''' <summary>
    ''' Index of the row the grid cursor was on before the latest cell change, or -1 when there is
    ''' none. That row's values are cleaned up when the cursor leaves it.
    ''' </summary>
    Private letzteZeile As Integer = -1


    ''' <summary>
    ''' True from the start of a read or write until the routine for its final command runs. It
    ''' keeps the buttons disabled and blocks closing.
    ''' </summary>
    Private isBusy As Boolean = False
    ''' <summary>
    ''' Set once a read-out reply carries -1 as flow. Later replies of the same read are then
    ''' ignored.
    ''' </summary>
    Private isTabellenEnde As Boolean

#End Region

#Region "Win Form Designer"

    Public Sub New()
        MyBase.New()

        'Diese Methode ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#End Region

#Region "Fenster laden und initialisieren"

    Private Sub frmTabelle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = New Point(Me.Location.X + 300, Me.Location.Y)

        ' Stops the terminal's display commands while the table window is open. They are switched
        ' on again only when the window actually closes.
        frmTerminal.tmrDisplaySenden.Enabled = False

        Call OberflaecheFuellen()
        Call DataGridFormatieren()

    End Sub

    Private Sub OberflaecheFuellen()

        Me.Text = "PELSARIA-586 Calibration Table"
        Me.BackColor = frmTerminal.HintergrundFarbe

        Me.lblTabelle.Text = "table"
        Me.lblName.Text = "name"

        Me.btnTabAuslesen.Text = "read out table"
        Me.btnTabEinspielen.Text = "write in table"
        Me.btnTabLaden.Text = "load table"
        Me.btnTabSpeichern.Text = "save table"

        Me.mnuFensterZu.Text = "&close window"

    End Sub
    Private Sub DataGridFormatieren()

        Dim spalte As DataColumn
        Dim currencyManage As CurrencyManager
        Dim tablestyle As DataGridTableStyle
        Dim spaltenStil As DataGridColumnStyle

        ' Column 0 holds the row number. It is made writable only briefly inside
        ' zeilenNummerieren.
        spalte = New DataColumn("no", GetType(Integer))
        spalte.ReadOnly = True
        tabelle.Columns.Add(spalte)
        ' Only the flow column's header depends on the detected device type. Its values are Single
        ' for every type.
        Select Case frmTerminal.geraeteTyp
            Case frmTerminal.TYP.sf591
                spalte = New DataColumn("V in µl/h", GetType(Single))
            Case frmTerminal.TYP.sf590
                spalte = New DataColumn("V in norm cm³/h", GetType(Single))
            Case frmTerminal.TYP.sf586a, frmTerminal.TYP.sf586b
                spalte = New DataColumn("v in norm cm/s", GetType(Single))
            Case Else
                spalte = New DataColumn("?", GetType(Single))
        End Select
        tabelle.Columns.Add(spalte)
        spalte = New DataColumn("P in µW", GetType(Single))
        tabelle.Columns.Add(spalte)

        dgrTabelle.DataSource = tabelle

        ' Deleting a row renumbers the remaining rows so the numbers stay 0 to n-1.
        AddHandler tabelle.RowDeleted, AddressOf zeileGeloescht

        ' A table style built from the currency manager gets one column style per DataTable
        ' column, so indexes 0 to 2 below map to number, flow and power.
        currencyManage = CType(BindingContext(tabelle), CurrencyManager)
        tablestyle = New DataGridTableStyle(currencyManage)
        tablestyle.MappingName = "Tabelle"
        tablestyle.RowHeaderWidth = 16
        dgrTabelle.TableStyles.Add(tablestyle)

        spaltenStil = tablestyle.GridColumnStyles(0)
        spaltenStil.Width = 30
        spaltenStil.Alignment = HorizontalAlignment.Center
        spaltenStil = Nothing

        spaltenStil = tablestyle.GridColumnStyles(1)
        spaltenStil.Width = 85
        spaltenStil.Alignment = HorizontalAlignment.Center
        spaltenStil = Nothing

        spaltenStil = tablestyle.GridColumnStyles(2)
        spaltenStil.Width = 80
        spaltenStil.Alignment = HorizontalAlignment.Center
        spaltenStil = Nothing

    End Sub

    Private Sub frmTabelle_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' While busy the close is cancelled, which also leaves the display timer off.
        If isBusy = True Then
            MessageBox.Show("Closing the window is only possible" & ControlChars.CrLf & "after ending of operation.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        Else
            frmTerminal.tmrDisplaySenden.Enabled = True
        End If

    End Sub

    Private Sub mnuFensterZu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFensterZu.Click

        Me.Close()

    End Sub

#End Region

#Region "Tabelle auslesen"

    Private Sub btnTabAuslesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabAuslesen.Click

        ' Reading needs running communication and a detected device. Otherwise a message is shown
        ' and nothing changes.
        If frmTerminal.isKommunikationGestartet = False Then
            MessageBox.Show("The calibration table can NOT be read out." & ControlChars.CrLf & ControlChars.CrLf & _
             "The communication with the device is stopped.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Types at or below erkannt mean no supported device was detected.
        If frmTerminal.geraeteTyp <= frmTerminal.TYP.erkannt Then
            MessageBox.Show("The calibration table can NOT be read out." & ControlChars.CrLf & ControlChars.CrLf & _
             "No device of the type 586a, 587a, 590 oder 591 was detected.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim i As Integer

        isBusy = True

        Me.btnTabAuslesen.Enabled = False
        Me.btnTabEinspielen.Enabled = False
        Me.btnTabLaden.Enabled = False
        Me.btnTabSpeichern.Enabled = False
        Me.mnuFensterZu.Enabled = False
        ' The old contents are cleared so the grid shows only rows from this read.
        tabelle.Clear()
        txtTabName.Clear()

        isTabellenEnde = False

        ' 62 commands, indexes 0 to 61. kt?0 to kt?60 ask for the 61 possible table rows, each
        ' handled by TabAuslesen. kt?61 is handled by TabAuslesenEnde, which reads the table name
        ' from its reply and ends the busy state.
        ReDim frmTerminal.befehl(60 + 1)
        ReDim frmTerminal.verarbeitung(60 + 1)
        For i = 0 To 60
            frmTerminal.befehl(i) = BEFEHLtABzEILElESEN & i.ToString
            frmTerminal.verarbeitung(i) = AddressOf TabAuslesen
        Next
        frmTerminal.befehl(61) = BEFEHLtABzEILElESEN & "61"
        frmTerminal.verarbeitung(61) = AddressOf TabAuslesenEnde

        ' Queues the whole command list at low priority. Replies go to the routines paired above
        ' by index.
        frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

    End Sub
    Private Sub TabAuslesen()

        ' A flow of -1 marks the end of the table on the device, so neither that row nor any after
        ' it is added. Fields arrive as strings and are converted by the typed DataTable columns.
        If frmTerminal.geraeteDatensatz(1) = "-1" Then isTabellenEnde = True
        If Not isTabellenEnde Then
            zeile = tabelle.NewRow()
            zeile(0) = frmTerminal.geraeteDatensatz(0)
            zeile(1) = frmTerminal.geraeteDatensatz(1)
            zeile(2) = frmTerminal.geraeteDatensatz(2)
            tabelle.Rows.Add(zeile)
        End If

    End Sub
    Private Sub TabAuslesenEnde()

        ' Row numbers are rebuilt from 0 rather than taken from the device.
        Call zeilenNummerieren()
        ' The name field of the last reply is shown without its last four characters, e.g.
        ' 585_12_31.tab becomes 585_12_31.
        Me.txtTabName.Text = frmTerminal.geraeteDatensatz(1).Substring(0, frmTerminal.geraeteDatensatz(1).Length - 4)

        isBusy = False

        Me.btnTabAuslesen.Enabled = True
        Me.btnTabEinspielen.Enabled = True
        Me.btnTabLaden.Enabled = True
        Me.btnTabSpeichern.Enabled = True
        Me.mnuFensterZu.Enabled = True

    End Sub

#End Region

#Region "Tabelle einspielen"

    Private Sub btnTabEinspielen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabEinspielen.Click

        If frmTerminal.isKommunikationGestartet = False Then
            MessageBox.Show("The calibration table can NOT be written in." & ControlChars.CrLf & ControlChars.CrLf & _
             "The communication with the device is stopped.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If frmTerminal.geraeteTyp <= frmTerminal.TYP.erkannt Then
            MessageBox.Show("The calibration table can NOT be written in." & ControlChars.CrLf & ControlChars.CrLf & _
             "No device of the type 586a, 587a, 590 oder 591 was detected.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Writing is refused unless IsTabGueltig accepts the grid contents.
        If IsTabGueltig() = False Then
            MessageBox.Show("The calibration table can NOT be written in." & ControlChars.CrLf & ControlChars.CrLf & _
                            "A valid calibration table must confirm to the following conditions:" & ControlChars.CrLf & ControlChars.CrLf & _
                            "- have at least 10 rows" & ControlChars.CrLf & _
                            "- starts with the value '0' at the flow" & ControlChars.CrLf & _
                            "- all cells contains entries" & ControlChars.CrLf & _
                            "- the entries are advancing in the values", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim i, k As Integer

        isBusy = True

        Me.btnTabAuslesen.Enabled = False
        Me.btnTabEinspielen.Enabled = False
        Me.btnTabLaden.Enabled = False
        Me.btnTabSpeichern.Enabled = False
        Me.mnuFensterZu.Enabled = False

        ' 63 commands, indexes 0 to 62. With 12 rows: kt:0 to kt:11 carry flow and power separated
        ' by backslashes, and kt:12\-1\-1 marks the end. kt:13 to kt:60 are sent as \0\0, kt:n\
        ' plus name.tab sets the name in slot 61, and cp in slot 62 copies into non-volatile
        ' memory.
        ReDim frmTerminal.befehl(62)
        ReDim frmTerminal.verarbeitung(62)
        For i = 0 To tabelle.Rows.Count - 1
            frmTerminal.befehl(i) = BEFEHLtABzEILEeINSPIELEN & i.ToString & "\" & CType(tabelle.Rows(i)(1), String) & "\" & CType(tabelle.Rows(i)(2), String)
            frmTerminal.verarbeitung(i) = AddressOf TabEinspielen
        Next
        ' With 61 rows every slot from 0 to 60 carries data, and no end marker is sent.
        If tabelle.Rows.Count < 61 Then
            frmTerminal.befehl(tabelle.Rows.Count) = BEFEHLtABzEILEeINSPIELEN & (tabelle.Rows.Count).ToString & "\-1\-1"
            frmTerminal.verarbeitung(tabelle.Rows.Count) = AddressOf TabEinspielen
        End If
        ' Slots after the end marker up to 60 are sent as zero rows. With 60 rows the end marker
        ' sits at 60 and nothing is zeroed.
        If tabelle.Rows.Count + 1 < 61 Then
            For k = tabelle.Rows.Count + 1 To 60
                frmTerminal.befehl(k) = BEFEHLtABzEILEeINSPIELEN & k.ToString & "\0\0"
                frmTerminal.verarbeitung(k) = AddressOf TabEinspielen
            Next
        End If
        frmTerminal.befehl(61) = BEFEHLtABnAMEeINSPIELEN & Me.txtTabName.Text & ".tab"
        frmTerminal.verarbeitung(61) = AddressOf TabEinspielen
        ' Only the copy command's reply ends the busy state.
        frmTerminal.befehl(62) = BEFEHLtABkOPIEREN
        frmTerminal.verarbeitung(62) = AddressOf TabEinspielenEnde

        frmTerminal.frmTerminalInst.SendeBufferSchreiben(frmTerminal.PRIORITAET.niedrig)

    End Sub
    ''' <summary>
    ''' Gives the row and name commands of a write a reply routine that does nothing.
    ''' </summary>
    Private Sub TabEinspielen()
        ' keine Aktion
    End Sub
    ''' <summary>
    ''' Runs for the cp reply, the last command of a write, and re-enables the window.
    ''' </summary>
    Private Sub TabEinspielenEnde()

        isBusy = False

        Me.btnTabAuslesen.Enabled = True
        Me.btnTabEinspielen.Enabled = True
        Me.btnTabLaden.Enabled = True
        Me.btnTabSpeichern.Enabled = True
        Me.mnuFensterZu.Enabled = True

    End Sub

#End Region

#Region "Tabelle laden"

    Private Sub btnTabLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabLaden.Click

        opdOpenTabFile.Title = "loading calibration table"
        ' The dialog opens in the user's personal folder.
        opdOpenTabFile.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        If opdOpenTabFile.ShowDialog = DialogResult.OK Then
            tabelle.Clear()

            Dim inputFile As New System.IO.FileStream(opdOpenTabFile.FileName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim sR As New System.IO.StreamReader(inputFile)

            Try
                ' Each line is split at backslashes into number, flow and power. Reading stops at
                ' the first row whose flow is -1, or after 62 rows.
                Do
                    zeile = tabelle.NewRow()
                    zeile.ItemArray = sR.ReadLine.Trim(" "c).Split("\"c)
                    tabelle.Rows.Add(zeile)
                Loop While Not (CType(tabelle.Rows(tabelle.Rows.Count - 1)(1), String) = "-1" OrElse tabelle.Rows.Count = 62)

                ' Skips the line after the end row, which the save routine writes as *. The next
                ' line holds the name.
                sR.ReadLine()
                txtTabName.Text = sR.ReadLine.Trim(" "c)
                ' Strips the name from its last .tab onward, then cuts it to 12 characters.
                If Me.txtTabName.Text.LastIndexOf(".tab") > -1 Then Me.txtTabName.Text = Me.txtTabName.Text.Substring(0, Me.txtTabName.Text.LastIndexOf(".tab"))
                If Me.txtTabName.Text.Length > 12 Then Me.txtTabName.Text = Me.txtTabName.Text.Substring(0, 12)

                ' Removes the last row read. That is the end row with flow -1 when the file has
                ' one.
                tabelle.Rows.RemoveAt(tabelle.Rows.Count - 1)

            Catch exc As Exception
                tabelle.Clear()
                txtTabName.Clear()
                MessageBox.Show("Error by loading the calibration table" & ControlChars.CrLf & _
                                "or the design of the table is NOT correct.", "PELSARIA Terminal", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            sR.Close()

        End If

    End Sub

#End Region

#Region "Tabelle speichern"

    Private Sub btnTabSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTabSpeichern.Click

        svdSaveTabFile.Title = "saving calibration table"
        ' The current table name is offered as the file name.
        svdSaveTabFile.FileName = txtTabName.Text
        svdSaveTabFile.InitialDirectory = System.Environment.CurrentDirectory

        If svdSaveTabFile.ShowDialog = DialogResult.OK Then

            ' Flow and power are written as whole numbers, and empty cells become 0.
            Dim v, p As Integer

            Dim outputFile As New System.IO.FileStream(svdSaveTabFile.FileName, IO.FileMode.Create)
            Dim sW As New System.IO.StreamWriter(outputFile)

            Try
                For zeileI As Integer = 0 To tabelle.Rows.Count - 1
                    ' CType to Integer rounds half to even, e.g. 12.5 becomes 12 and 12.6 becomes
                    ' 13.
                    If IsDBNull(tabelle.Rows(zeileI)(1)) Then v = 0 Else v = CType(tabelle.Rows(zeileI)(1), Integer)
                    If IsDBNull(tabelle.Rows(zeileI)(2)) Then p = 0 Else p = CType(tabelle.Rows(zeileI)(2), Integer)
                    sW.WriteLine(CType(tabelle.Rows(zeileI)(0), String) & "\" & v.ToString & "\" & p.ToString)
                Next
                ' After the data rows come an end row numbered with the row count and -1 for flow
                ' and power, then a * line, then the name with .tab. This is the layout
                ' btnTabLaden_Click reads back.
                sW.WriteLine(tabelle.Rows.Count.ToString & "\" & "-1\-1")
                sW.WriteLine("*")
                sW.WriteLine(txtTabName.Text & ".tab")
            Finally
                ' The file is closed even when a value does not fit or a write fails.
                sW.Close()
            End Try

        End If

    End Sub

#End Region

#Region "Nummerierung"

    Private Sub dgrTabelle_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgrTabelle.CurrentCellChanged

        ' The handler is detached while it runs so that setting CurrentCell below does not call it
        ' again. It is reattached at the end.
        RemoveHandler Me.dgrTabelle.CurrentCellChanged, AddressOf dgrTabelle_CurrentCellChanged
        Dim ZeileAktuell As Integer = dgrTabelle.CurrentCell.RowNumber
        ' After rows are deleted or the table is cleared, a remembered index past the end is
        ' dropped.
        If letzteZeile > tabelle.Rows.Count - 1 Then letzteZeile = -1
        ' When the cursor moves to another row, numeric flow and power of the row just left become
        ' non-negative whole numbers, e.g. -12.6 becomes 13. Empty cells stay as they are, because
        ' IsNumeric is False for them.
        If letzteZeile <> dgrTabelle.CurrentCell.RowNumber AndAlso letzteZeile > -1 Then
            If IsNumeric(tabelle.Rows(letzteZeile)(1)) Then
                If CType(tabelle.Rows(letzteZeile)(1), Single) < 0 Then tabelle.Rows(letzteZeile)(1) = CType(tabelle.Rows(letzteZeile)(1), Integer) * -1
                tabelle.Rows(letzteZeile)(1) = CType(tabelle.Rows(letzteZeile)(1), Integer)
            End If
            If IsNumeric(tabelle.Rows(letzteZeile)(2)) Then
                If CType(tabelle.Rows(letzteZeile)(2), Single) < 0 Then tabelle.Rows(letzteZeile)(2) = CType(tabelle.Rows(letzteZeile)(2), Integer) * -1
                tabelle.Rows(letzteZeile)(2) = CType(tabelle.Rows(letzteZeile)(2), Integer)
            End If
        End If
        letzteZeile = ZeileAktuell
        ' A grown table means the grid appended a row, which gets its number here.
        If tabelle.Rows.Count > zeilenAnzahl Then Call zeilenNummerieren()
        ' The cursor is held at row 60 at most. This keeps the table within the 61 row slots of
        ' the write command list.
        If dgrTabelle.CurrentRowIndex > 60 Then dgrTabelle.CurrentCell = New DataGridCell(60, dgrTabelle.CurrentCell.ColumnNumber)
        AddHandler Me.dgrTabelle.CurrentCellChanged, AddressOf dgrTabelle_CurrentCellChanged

    End Sub

    Private Sub zeileGeloescht(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)

        Call zeilenNummerieren()

    End Sub
    ''' <summary>
    ''' Writes 0 to n-1 into column 0, lifting the read-only flag only for the loop.
    ''' </summary>
    Private Sub zeilenNummerieren()
        zeilenAnzahl = tabelle.Rows.Count
        tabelle.Columns(0).ReadOnly = False
        For t As Integer = 0 To zeilenAnzahl - 1
            tabelle.Rows(t)(0) = t
        Next
        tabelle.Columns(0).ReadOnly = True
    End Sub

    ''' <summary>
    ''' A table is valid with at least 10 rows, no empty flow or power cell, flow 0 in the first
    ''' row, and both flow and power strictly rising from row to row. For example, flows 0, 5, 5
    ''' fail because of the equal pair. The first power need not be 0, and values are compared after
    ''' rounding with CInt.
    ''' </summary>
    Private Function IsTabGueltig() As Boolean
        Dim i As Integer
        Dim IsOK As Boolean = True
        If tabelle.Rows.Count < 10 Then
            IsOK = False
        Else
            For i = 0 To tabelle.Rows.Count - 1
                If IsDBNull(tabelle.Rows(i)(1)) Then IsOK = False
                If IsDBNull(tabelle.Rows(i)(2)) Then IsOK = False
            Next
            If IsOK Then
                If CInt(tabelle.Rows(0)(1)) <> 0 Then
                    IsOK = False
                Else
                    For i = 1 To tabelle.Rows.Count - 1
                        If CInt(tabelle.Rows(i)(1)) <= CInt(tabelle.Rows(i - 1)(1)) Then IsOK = False
                        If CInt(tabelle.Rows(i)(2)) <= CInt(tabelle.Rows(i - 1)(2)) Then IsOK = False
                    Next
                End If
            End If
        End If
        IsTabGueltig = IsOK
    End Function

#End Region

End Class
