' Computes the conversion factor and density of a gas mixture from a built-in table of pure gases,
' with one row of input controls per gas created at run time. On load, the table strings are
' parsed into three parallel arrays, and a first row is built whose share starts at 100. Each
' row's controls sit at the same index in five parallel control arrays. Each control's Name ends
' in that index, which is how the shared event handlers find their row. Choosing a gas, editing a
' share or deleting a row rebalances the shares to a total of 100 and then recalculates the
' mixture's two values.
Imports System.Globalization

Public Class Form1

    ''' <summary>
    ''' Parallel arrays: one index gives a gas's name, factor and density, and it equals the item's
    ''' index in every row's combo box.
    ''' </summary>
    Dim gasBezeichnung() As String
    Dim gasCFaktor() As Double
    Dim gasDichte() As Double

    ''' <summary>
    ''' Index of the last row, not a count: -1 before any row exists, 0 with one row.
    ''' </summary>
    Dim gasAnzahl As Integer = -1

    ''' <summary>
    ''' One element per row, each array ending at gasAnzahl; the last row is the one that takes up
    ''' the remainder of the shares.
    ''' </summary>
    Friend cboArrayBezeichnung() As ComboBox
    Friend lblArrayCFaktor() As Label
    Friend lblArrayDichte() As Label
    Friend txtArrayAnteil() As TextBox
    Friend btnArrayGasLoeschen() As Button

   
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. The first row copies gasBezeichnung into its combo box, so the table
        ' must be parsed first. AnteilPruefung then finds a sum of 0 and sets the only row to 100.
        Call GasdatenLaden()     'gasdaten aus string laden
        Call GasZeileEinfuegen() 'eingabefelder generieren
        Call AnteilPruefung(0)   'anteil auf 100% begrenzen
    End Sub

    ''' <summary>
    ''' Fills the three gas arrays from the table, one element per entry in table order; each entry
    ''' reads name, factor and density separated by colons.
    ''' </summary>
    Private Sub GasdatenLaden()
        Dim gasdaten() As String = New String() { _
        "Acetic Acid (C2H4O2) : 0,3964 : 2,679", _
        "Acetic Anhydride (C4H6O3) : 0,256 : 4,555", _
        "Acetone (C3H6O) : 0,357 : 2,591", _
        "Acetonitrile (C2H3N) : 0,518 : 1,832", _
        "Acetylene (C2H2) : 0,610 : 1,172", _
        "Air : 1,00 : 1,293", _
        "Allene (C3H4) : 0,430 : 1,832", _
        "Ammonia (NH3) : 0,770 : 0,770", _
        "Argon (Ar) : 1,400 : 1,784", _
        "Arsine (AsH3) : 0,660 : 3,524", _
        "Benzene (C6H6) : 0,304 : 3,485", _
        "Boron Trichloride (BCL3) : 0,443 : 5,227", _
        "Boron Trifluoride (BF3) : 0,540 : 3,044", _
        "Bromochlorodifluoromethane (CBrCLF2) : 0,348 : 7,662", _
        "Bromine (Br2) : 0,800 : 7,130", _
        "Bromine Pentafluoride (BrF5) : 0,260 : 7,803", _
        "Bromine Trifluoride (BrF3) : 0,380 : 6,108", _
        "1,3-Butadiene (C4H6) : 0,310 : 2,504", _
        "Butane (C4H10) : 0,250 : 2,705", _
        "1-Butene (C4H8) : 0,290 : 2,581", _
        "CIS-2-Butene (C4H8) : 0,320 : 2,503", _
        "Trans-2-Butene (C4H8) : 0,300 : 2,503", _
        "Carbon Dioxide (CO2) : 0,74 : 1,977", _
        "Carbon Disulfide (CS2) : 0,60 : 3,397", _
        "Carbon Monoxide (CO) : 1,00 : 1,250", _
        "Carbon Tetrachloride (CCL4) : 0,332 : 6,863", _
        "Carbonyl Fluoride (COF2) : 0,540 : 2,983", _
        "Carbonyl Sulfide (COS) : 0,650 : 2,724", _
        "Chlorine (CL2) : 0,820 : 3,218", _
        "Chlorine Trifluoride (CLF3) : 0,400 : 4,125", _
        "Chlorine Dioxide (CLO2) : 0,663 : 3,009", _
        "Chlorobenzene (C6H5CL) : 0,261 : 5,022", _
        "Chlorotrifluoroethene (C2CLF3) : 0,315 : 5,343", _
        "2-Chlorobutane (C4H9CL) : 0,241 : 4,130", _
        "Chloroform (CHCL3) : 0,39 : 5,326", _
        "Cyanogen (C2N2) : 0,48 : 2,376", _
        "Cyanogen Chloride (CLCN) : 0,610 : 2,743", _
        "Cyclopentane (C5H10) : 0,293 : 3,129", _
        "Cycloheptane (C7H14) : 0,199 : 4,381", _
        "Cyclopropane (C3H6) : 0,430 : 1,919", _
        "Deuterium (D2) : 1,000 : 0,180", _
        "Diborane (B2H6) : 0,430 : 1,248", _
        "Dichlorosilane (SiH2CL2) : 0,410 : 4,506", _
        "Dichloromethane (CH2CL2) : 0,530 : 3,789", _
        "Dichloropropane (C3H6CL2) : 0,270 : 5,041", _
        "1,1-Dichloroethane (C2H4CL2) : 0,350 : 4,415", _
        "Diethyl Sulfide (C4H10S) : 0,226 : 4,024", _
        "Dimethyl Sulfide (C2H6S) : 0,362 : 2,772", _
        "1,2 Dibromomethane (C2H4Br2) : 0,317 : 8,381", _
        "1,1, Dichloroethane (C2H4Cl2) : 0,351 : 4,415", _
        "Dimethylamine (C2H6NH) : 0,370 : 2,011", _
        "Dimethylether (C2H6O) : 0,390 : 2,105", _
        "2,2-Dimethylpropane (C5H12) : 0,210 : 3,219", _
        "Disilane (Si2H6) : 0,310 : 2,857", _
        "Ethane (C2H6) : 0,490 : 1,355", _
        "Ethanol (C2H6O) : 0,39 : 2,055", _
        "Ethyl Acetylene (C4H6) : 0,32 : 2,413", _
        "Ethyl Amine (C2H7N) : 0,356 : 2,011", _
        "Ethyl Benzene (C8H10) : 0,197 : 4,737", _
        "Ethyl Bromide (C2H5Br) : 0,409 : 4,861", _
        "Ethyl Chloride (C2H5CL) : 0,410 : 2,878", _
        "Ethylene (C2H4) : 0,60 : 1,261", _
        "Ethylene Oxide (C2H4O) : 0,52 : 1,965", _
        "Formaldehyde (CH2O) : 0,762 : 1,369", _
        "Freon 11 (CCL3F) : 0,350 : 6,129", _
        "Freon 12 (CCL2F2) : 0,370 : 5,547", _
        "Freon 12B2 (Br2CF2) : 0,200 : 9,361", _
        "Freon 13 (CCLF3) : 0,400 : 4,720", _
        "Freon 13B1 (CBrF3) : 0,380 : 6,768", _
        "Freon 14 (CF4) : 0,440 : 3,946", _
        "Freon 21 (CHCL2F) : 0,440 : 4,592", _
        "Freon 22 (CHCLF2) : 0,470 : 3,936", _
        "Freon 23 (CHF3) : 0,520 : 3,156", _
        "Freon 32 (CH2F2) : 0,611 : 2,356", _
        "Freon 113 (C2CL3F3) : 0,210 : 8,360", _
        "Freon 113 2A (C2H2F2) : 0,440 : 2,889", _
        "Freon 114	(C2CL2F4) : 0,230 : 7,626", _
        "Freon 114B2 (C2Br2F4) : 0,216 : 11,590", _
        "Freon 115 (C2CLF5) : 0,240 : 7,092", _
        "Freon 116 (C2F6) : 0,250 : 6,251", _
        "Freon 125 (C2HF5) : 0,275 : 5,480", _
        "Freon 134 (C2H2F4) : 0,294 : 4,694", _
        "Freon 142B	(C2H3CLF2) : 0,297 : 4,648", _
        "Freon 143 (C2H3F3) : 0,329 : 3,832", _
        "Freon 152A	(C2H4F2) : 0,375 : 3,027", _
        "Freon 161 (C2H5F) : 0,431 : 2,189", _
        "Freon 218 (C3F8) : 0,160 : 8,662", _
        "Freon C318 (C4F8) : 0,150 : 9,372", _
        "Fluorine (F2) : 0,910 : 1,696", _
        "Furan (C4H4O) : 0,382 : 3,037", _
        "Germane (GeH4) : 0,560 : 3,450", _
        "Germanium Chloride (GeCL4) : 0,296 : 9,566", _
        "Halothane (C2HBrCLF3) : 0,262 : 8,806", _
        "Helium (He) : 1,41 : 0,179", _
        "Helium (3-) (3He) : 1,440 : 0,135", _
        "Hexane (C6H14) : 0,181 : 3,845", _
        "Hexamethyldisilazane (C6H19NSi2) : 0,125 : 7,201", _
        "Hexamethyldisiloxane (C6H18OSi2) : 0,112 : 7,244", _
        "Hexafluoropropylene (C3F6) : 0,217 : 6,927", _
        "Hexamethyldisilazane (C6H19NSi2) : 0,125 : 7,201", _
        "Hexene (cis-2) (C6H12) : 0,205 : 3,755", _
        "Hydrazine (N2H4) : 0,507 : 1,430", _
        "Hydrogen (H2) : 1,01 : 0,09", _
        "HydrogenBromide (HBr) : 0,98 : 3,646", _
        "Hydrogen Chloride (HCL) : 0,990 : 1,639", _
        "Hydrogen Cyanide (HCN) : 0,750 : 1,206", _
        "Hydrogen Fluoride (HF) : 0,960 : 0,893", _
        "Hydrogen Iodide (HI) : 0,970 : 5,799", _
        "Hydrogen Selenide (H2Se) : 0,780 : 3,663", _
        "Hydrogen Sulfide (H2S) : 0,820 : 1,536", _
        "Iodine Heptafluoride (IF7) : 0,199: 11,590", _
        "Isobutane (CH(CH3)3) : 0,25 : 2,693", _
        "Isobutylene (C4H6) : 0,28 : 2,600", _
        "Isopropyl Chloride (C3H7Cl) : 0,300 : 3,504", _
        "Isobutene (C4H8) : 0,282 : 2,600", _
        "Isobutyl Amine (C4H11N) : 0,212 : 3,263", _
        "Isopropyl Alcohol (C3H8O) : 0,290 : 2,681", _
        "Isoxazole (C3H3NO) : 0,433 : 3,081", _
        "Isopropyl Amine (C3H9N) : 0,274 : 2,637", _
        "Ketene (C2H2O) : 0,560 : 1,907", _
        "Krypton (Kr) : 1,430 : 3,749", _
        "Methane (CH4) : 0,76 : 0,718", _
        "Methanol (CH3OH) : 0,615 : 1,430", _
        "Methyl Acetate (C3H6O2) : 0,325 : 3,305", _
        "Methylamine (CH5N) : 0,518 : 1,419", _
        "Methyl Ethyl Sulfide (C3H8S) : 0,278 : 3,398", _
        "Methyl Iodide (CH3I) : 0,607 : 6,333", _
        "Methyl Silane (CH6Si) : 0,397 : 2,093", _
        "Methyl Trichlorosilane (CH3CL3Si) : 0,268 : 6,669", _
        "Monoethanolamine (C2H7NO) : 0,314 : 2,725", _
        "Methyl Acetylene (C3H4) : 0,43 : 1,830", _
        "Methyl Bromide (CH2Br) : 0,610 : 4,350", _
        "Methyl Chloride (CH3CL) : 0,640 : 2,300", _
        "Methyl Fluoride (CH3F) : 0,700 : 1,534", _
        "Methyl Mercaptan (CH4S) : 0,540 : 2,146", _
        "Molybdenum Hexafluoride (MoF6) : 0,230 : 9,366", _
        "Monoethylamine (C2H5NH2) : 0,36 : 2,011", _
        "Monomethylamine (CH3NH2) : 0,520 : 1,419", _
        "Neon (Ne) : 1,41 : 0,900", _
        "Nitric Oxide (NO) : 0,970 : 1,340", _
        "Nitrogen (N2) : 1,00 : 1,250", _
        "Nitrogen Dioxide (NO2) : 0,74 : 2,053", _
        "Nitrogen Trifluoride (NF3) : 0,500 : 3,182", _
        "Nitrosyl Chloride (NOCL) : 0,610 : 2,984", _
        "Nitrous Oxide (N2O) : 0,71 : 1,978", _
        "Nickel Carbonyl (NiC4O4) : 0,300 : 7,617", _
        "Nitrogen Tetraoxide (N2O4) : 0,340 : 4,105", _
        "Nitrogen Trioxide (N2O3) : 0,417 : 3,391", _
        "Nitromethane (CH3NO2) : 0,461 : 2,723", _
        "n-Octane (C8H18) : 0,138 : 5,096", _
        "n-Butanol (C4H10O) : 0,239 : 3,307", _
        "Oxygen (O2) : 0,98 : 1,429", _
        "Oxygen Difluoride (OF2) : 0,640 : 2,417", _
        "Ozone (O3) : 0,700 : 2,154", _
        "Perfluoroacetone (C3F6O) : 0,211 : 7,671", _
        "Perfluorobenzene (C6F6) : 0,173 : 8,301", _
        "Propylamine (C3H9N) : 0,274 : 2,637", _
        "Perfluorobutane (C4F10) : 0,137 : 11,070", _
        "Phenol (C6H6O) : 0,246 : 4,199", _
        "Pentaborane (B5H9) : 0,264 : 2,816", _
        "Phosphorous Trifluoride (PF3) : 0,464 : 3,957", _
        "Perchloryl Fluoride (CLO3F) : 0,410 : 4,653", _
        "Pentane (C5H12) : 0,21 : 3,219", _
        "Phosgene (COCL2) : 0,470 : 4,413", _
        "Phosphine (PH3) : 0,730 : 1,530", _
        "Phosphorous Pentafluoride (PF5) : 0,300 : 5,694", _
        "Propane (C3H8) : 0,34 : 2,012", _
        "Propylene (C3H6) : 0,40 : 1,915", _
        "Pyridine (C5H5N) : 0,171 : 3,529", _
        "p-Xylene (C8H10) : 0,200 : 4,737", _
        "Radon (Rn) : 1,365 : 10,040", _
        "Silane (SiH4) : 0,62 : 1,443", _
        "Silicon Tetrafluoride (SiF4) : 0,370 : 4,683", _
        "Silicon Tetrachloride (SiCL4) : 0,311 : 7,580", _
        "Sulfur Dioxide (SO2) : 0,68 : 2,922", _
        "Sulfur Hexafluoride (SF6) : 0,270 : 6,626", _
        "Sulfur Tetrafluoride (SF4) : 0,340 : 4,821", _
        "Sulfuric Acid  (H2SO4) : 0,259 : 4,376", _
        "Sulfur Monochloride (S2CL2) : 0,385 : 6,025", _
        "Sulfuryl Chloride (SO2CL2) : 0,356 : 6,022", _
        "Sulfur Trioxide (SO3) : 0,537 : 3,572", _
        "Sulfurous Oxyfluoride (SOF2) : 0,462 : 3,906", _
        "Sulfur Trioxide (SO3) : 0,537 : 3,572", _
        "Sulfuryl Fluoride (SO2F2) : 0,380 : 4,631", _
        "Tetrafluoroethylene (C2F4) : 0,330 : 4,523", _
        "Trichlorosilane (SiHCL3) : 0,330 : 6,044", _
        "Trimethylamine (C3H9N) : 0,280 : 2,637", _
        "Tetrachloroethylene (C2CL4) : 0,293 : 7,399", _
        "Tetrahydrofuran (C4H8O) : 0,255 : 3,217", _
        "Tetrafluorohydrazine (N2F4) : 0,331 : 4,709", _
        "Thiofuran (C4H4S) : 0,349 : 3,754", _
        "Toluene (C7H8) : 0,242 : 4,111", _
        "Trichloroethane (C2H3CL3) : 0,314 : 5,952", _
        "Trichloroethylene (C2HCL3) : 0,341 : 5,862", _
        "Triethylamine (C6H15N) : 0,162 : 4,515", _
        "Tetramethylsilane (C4H12Si) : 0,185 : 3,936", _
        "Tungsten Hexafluoride (WF6) : 0,250 : 13,290", _
        "Trisobutyl Aluminium ((C4H9)3Al) : 0,061 : 8,848", _
        "Uranium Hexafluoride (UF6) : 0,264 : 15,700", _
        "Vinyl Bromide (CH2CHBr) : 0,46 : 4,772", _
        "Vinyl Chloride (CH2CHCl) : 0,47 : 2,865", _
        "Vinyl Fluoride (C2H3F) : 0,490 : 2,080", _
        "Water Vapor (H2O) : 0,860 : 0,804", _
        "Xenon (Xe) : 1,38 : 5,899"}


        Dim gasdatenGesamt As String()

        Dim i As Integer = 0
        Dim myNumberFormat As NumberFormatInfo
        ' The table writes decimals with a comma, so it is parsed with German number rules
        ' whatever the user's culture; "0,3964" becomes 0.3964.
        myNumberFormat = New CultureInfo("de-DE", False).NumberFormat

        For Each gase As String In gasdaten
            ' The arrays grow by one element per entry, so after the loop their upper bound is the
            ' entry count minus one.
            ReDim Preserve gasBezeichnung(i)
            ReDim Preserve gasCFaktor(i)
            ReDim Preserve gasDichte(i)

            ' No name in the table contains a colon, so part 0 is the whole name; the spaces
            ' around each part are trimmed before parsing.
            gasdatenGesamt = gase.Split(":")

            gasBezeichnung(i) = gasdatenGesamt(0).Trim(" ")
            gasCFaktor(i) = Double.Parse(gasdatenGesamt(1).Trim(" "), myNumberFormat)
            gasDichte(i) = Double.Parse(gasdatenGesamt(2).Trim(" "), myNumberFormat)
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Appends one row of controls below the existing ones and wires its combo box, share box and
    ''' delete button to the shared handlers.
    ''' </summary>
    Private Sub GasZeileEinfuegen()

        ' At most 100 rows, with indexes 0 to 99; beyond that the call changes nothing.
        If gasAnzahl < 99 Then

            gasAnzahl += 1

            ReDim Preserve cboArrayBezeichnung(gasAnzahl)
            ReDim Preserve lblArrayCFaktor(gasAnzahl)
            ReDim Preserve lblArrayDichte(gasAnzahl)
            ReDim Preserve txtArrayAnteil(gasAnzahl)
            ReDim Preserve btnArrayGasLoeschen(gasAnzahl)

            cboArrayBezeichnung(gasAnzahl) = New ComboBox
            lblArrayCFaktor(gasAnzahl) = New Label
            lblArrayDichte(gasAnzahl) = New Label
            txtArrayAnteil(gasAnzahl) = New TextBox
            btnArrayGasLoeschen(gasAnzahl) = New Button

            With cboArrayBezeichnung(gasAnzahl)
                ' Rows are 32 pixels apart, starting at 32; row 2, for example, sits at y = 96.
                .Location = New System.Drawing.Point(8, 32 + 32 * gasAnzahl)
                ' The number after the prefix is the only link from a control back to its array
                ' index; the handlers strip the prefix to read it.
                .Name = "cboBezeichnung" + gasAnzahl.ToString
                .Size = New System.Drawing.Size(176, 21)
                ' Five tab stops per row (0 to 4 for row 0, 5 to 9 for row 1) keep tabbing left to
                ' right, then down.
                .TabIndex = gasAnzahl * 5
                ' Items are added in table order, so a row's SelectedIndex can index gasCFaktor
                ' and gasDichte directly.
                .Items.AddRange(gasBezeichnung)
                AddHandler .SelectedIndexChanged, _
                  AddressOf Me.cboBezeichnung_SelectedIndexChanged
            End With

            With lblArrayCFaktor(gasAnzahl)
                .Location = New System.Drawing.Point(200, 32 + 32 * gasAnzahl)
                .Name = "lblCFaktor" + gasAnzahl.ToString
                .Size = New System.Drawing.Size(48, 20)
                .TabIndex = gasAnzahl * 5 + 1
                .BackColor = Color.LightGray
                .BorderStyle = BorderStyle.Fixed3D
                .TextAlign = ContentAlignment.MiddleRight
            End With

            With lblArrayDichte(gasAnzahl)
                .Location = New System.Drawing.Point(264, 32 + 32 * gasAnzahl)
                .Name = "lblDichte" + gasAnzahl.ToString
                .Size = New System.Drawing.Size(48, 20)
                .TabIndex = gasAnzahl * 5 + 2
                .BackColor = Color.LightGray
                .BorderStyle = BorderStyle.Fixed3D
                .TextAlign = ContentAlignment.MiddleRight
            End With

            With txtArrayAnteil(gasAnzahl)
                .Location = New System.Drawing.Point(352, 32 + 32 * gasAnzahl)
                .Name = "txtAnteil" + gasAnzahl.ToString
                .Size = New System.Drawing.Size(48, 20)
                .TabIndex = gasAnzahl * 5 + 3
                ' The text is set before the TextChanged handler is attached, so the initial 0
                ' neither runs the share logic nor adds another row.
                .Text = "0"
                .TextAlign = HorizontalAlignment.Right
                AddHandler .TextChanged, _
                  AddressOf Me.txtAnteil_TextChanged
            End With

            With btnArrayGasLoeschen(gasAnzahl)
                .Location = New System.Drawing.Point(416, 32 + 32 * gasAnzahl)
                .Name = "btnGasLoeschen" + gasAnzahl.ToString
                .Size = New System.Drawing.Size(48, 20)
                .TabIndex = gasAnzahl * 5 + 4
                .Font = New Font("Microsoft Sans Serif", 6.75)
                .Text = "delete"
                .BackColor = Color.LightGray
                AddHandler .Click, _
                  AddressOf Me.btnGasLoeschen_Click
            End With

            pnlGase.Controls.Add(cboArrayBezeichnung(gasAnzahl))
            pnlGase.Controls.Add(lblArrayCFaktor(gasAnzahl))
            pnlGase.Controls.Add(lblArrayDichte(gasAnzahl))
            pnlGase.Controls.Add(txtArrayAnteil(gasAnzahl))
            pnlGase.Controls.Add(btnArrayGasLoeschen(gasAnzahl))

            ' Row 0's delete button is hidden while it is the only row, so at least one row always
            ' remains for the other methods to index.
            If gasAnzahl = 0 Then
                btnArrayGasLoeschen(0).Visible = False
            Else
                btnArrayGasLoeschen(0).Visible = True
            End If
        End If

    End Sub

   

    ''' <summary>
    ''' Recomputes the mixture's factor and density from the values shown in the rows, or clears
    ''' both result fields.
    ''' </summary>
    Private Sub GasgemischBerechnung()
        Dim cFaktorGesamt As Double
        Dim dichteGesamt As Double
        Dim alleMitBezeichnung As Boolean = True

        cFaktorGesamt = 0
        dichteGesamt = 0

        ' Results are shown only when every row, the newest one included, has a gas chosen from
        ' the list, so that its labels hold the values. A name typed into the box fills no labels.
        ' Otherwise both fields are cleared.
        For Each a In cboArrayBezeichnung
            If a.Text = "" Then alleMitBezeichnung = False
        Next
        For Each a In lblArrayCFaktor
            If a.Text = "" Then alleMitBezeichnung = False
        Next

        If alleMitBezeichnung Then
            For i As Integer = 0 To gasAnzahl
                ' The factor is a share-weighted harmonic mean: share/100 divided by each gas's
                ' factor is summed here and inverted below. Values are read back from the label
                ' text, so they carry the displayed rounding; a factor of 0.3964 is used as 0.396.
                cFaktorGesamt += CDbl(txtArrayAnteil(i).Text) / 100 / CDbl(lblArrayCFaktor(i).Text)
                ' Density is a plain share-weighted sum.
                dichteGesamt += CDbl(lblArrayDichte(i).Text) * CDbl(txtArrayAnteil(i).Text) / 100
            Next

            ' Example with 50 % Argon (1.400, 1.7840) and 50 % Nitrogen (1.000, 1.2500): 0.5/1.4 +
            ' 0.5/1.0 = 0.857, so the factor is 1/0.857 = 1.167, and the density is 0.892 + 0.625
            ' = 1.5170.
            cFaktorGesamt = 1 / cFaktorGesamt

            ' These formats use the current culture, the same one CDbl reads with, unlike the
            ' table parsing.
            lblCFaktorGesamt.Text = cFaktorGesamt.ToString("0.000")
            lblDichteGesamt.Text = dichteGesamt.ToString("0.0000")
        Else
            lblCFaktorGesamt.Text = ""
            lblDichteGesamt.Text = ""
        End If
    End Sub


    '**************************************************************************************************
    '*       EREIGNISSE
    '**************************************************************************************************
    Private Sub cboBezeichnung_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Ausgabe As ComboBox = DirectCast(sender, ComboBox)
        ' The row index is the number after the fixed prefix in the sender's name;
        ' "cboBezeichnung3" gives 3.
        Dim index As Integer = CInt(Ausgabe.Name.Remove(0, "cboBezeichnung".Length))
        ' The selected item index is the table index, so the row's labels show that gas's factor
        ' to 3 decimals and its density to 4.
        lblArrayCFaktor(index).Text = gasCFaktor(cboArrayBezeichnung(index).SelectedIndex).ToString("0.000")
        lblArrayDichte(index).Text = gasDichte(cboArrayBezeichnung(index).SelectedIndex).ToString("0.0000")


        GasgemischBerechnung()

    End Sub

    ''' <summary>
    ''' Runs on every change to a share box. It keeps a spare row at the end, replaces non-numbers
    ''' with 0, rebalances the shares and recalculates.
    ''' </summary>
    Private Sub txtAnteil_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Eingabe As TextBox = DirectCast(sender, TextBox)
        Dim index As Integer = CInt(Eingabe.Name.Remove(0, "txtAnteil".Length))

        If IsNumeric(txtArrayAnteil(index).Text) Then
            ' A number typed into the last row appends a fresh row with share 0, which then takes
            ' the remainder. For example, one row at 100 changed to 70 gains a new row that
            ' AnteilPruefung sets to 30.
            If index = gasAnzahl Then
                Call GasZeileEinfuegen()
            End If
        Else
            ' Non-numeric text, an empty box included, becomes 0. The handler is still attached,
            ' so this assignment runs the handler again for the 0 before this call continues.
            txtArrayAnteil(index).Text = "0"
        End If

        ' Rebalancing comes first, so the calculation sees shares that total 100.
        Call AnteilPruefung(index)
        Call GasgemischBerechnung()
    End Sub

    ''' <summary>
    ''' Deletes a row by moving every later row up one position and then removing the last row's
    ''' controls. The remaining controls keep the names that match their array indexes.
    ''' </summary>
    Private Sub btnGasLoeschen_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Ausgabe As Button = DirectCast(sender, Button)
        Dim index As Integer = CInt(Ausgabe.Name.Remove(0, "btnGasLoeschen".Length))

        ' Only displayed text is copied, and the gas arrays are not consulted, so each moved row
        ' keeps exactly the values it showed.
        For i As Integer = index To gasAnzahl - 1
            cboArrayBezeichnung(i).Text = cboArrayBezeichnung(i + 1).Text
            lblArrayCFaktor(i).Text = lblArrayCFaktor(i + 1).Text
            lblArrayDichte(i).Text = lblArrayDichte(i + 1).Text
            ' The handler is detached so that the shares are checked once, after the shift, and
            ' not against the half-shifted rows.
            RemoveHandler txtArrayAnteil(i).TextChanged, _
                AddressOf Me.txtAnteil_TextChanged
            txtArrayAnteil(i).Text = txtArrayAnteil(i + 1).Text
            AddHandler txtArrayAnteil(i).TextChanged, _
                       AddressOf Me.txtAnteil_TextChanged
        Next

        ' The controls are taken off the panel before they are disposed; the arrays still refer to
        ' them until the ReDim below.
        pnlGase.Controls.Remove(cboArrayBezeichnung(gasAnzahl))
        pnlGase.Controls.Remove(lblArrayCFaktor(gasAnzahl))
        pnlGase.Controls.Remove(lblArrayDichte(gasAnzahl))
        pnlGase.Controls.Remove(txtArrayAnteil(gasAnzahl))
        pnlGase.Controls.Remove(btnArrayGasLoeschen(gasAnzahl))
        cboArrayBezeichnung(gasAnzahl).Dispose()
        lblArrayCFaktor(gasAnzahl).Dispose()
        lblArrayDichte(gasAnzahl).Dispose()
        txtArrayAnteil(gasAnzahl).Dispose()
        ' This font was created for this button alone in GasZeileEinfuegen, so it is disposed
        ' along with it.
        btnArrayGasLoeschen(gasAnzahl).Font.Dispose()
        btnArrayGasLoeschen(gasAnzahl).Dispose()

        gasAnzahl -= 1
        ' Shrinking drops the disposed last elements, so every array again ends at gasAnzahl.
        ReDim Preserve cboArrayBezeichnung(gasAnzahl)
        ReDim Preserve lblArrayCFaktor(gasAnzahl)
        ReDim Preserve lblArrayDichte(gasAnzahl)
        ReDim Preserve txtArrayAnteil(gasAnzahl)
        ReDim Preserve btnArrayGasLoeschen(gasAnzahl)

        ' Same rule as when adding a row: with one row left, its delete button is hidden.
        If gasAnzahl = 0 Then
            btnArrayGasLoeschen(0).Visible = False
        Else
            btnArrayGasLoeschen(0).Visible = True
        End If

        ' Passing 0 rebalances against row 0 and the last row. With 50, 30 and 20, deleting the
        ' middle row leaves 50 and 20; the sum is 70 and 50 without the last row, so the last row
        ' becomes 100 - 70 + 20 = 50.
        Call AnteilPruefung(0)
        Call GasgemischBerechnung()


    End Sub

    '********************************************************************************************************
    '*      PHYSIK
    '********************************************************************************************************
    Private Sub AnteilPruefung(ByVal index As Integer)

        ' Forces the shares to total exactly 100 by changing either the edited row or the last
        ' row.
        Dim summeAnteile As Double = 0

        For i As Integer = 0 To gasAnzahl
            summeAnteile += CDbl(txtArrayAnteil(i).Text)
        Next

        ' Both rows that may be written are detached first, so the corrections below neither
        ' re-enter txtAnteil_TextChanged nor add rows.
        RemoveHandler txtArrayAnteil(index).TextChanged, _
            AddressOf Me.txtAnteil_TextChanged
        RemoveHandler txtArrayAnteil(gasAnzahl).TextChanged, _
            AddressOf Me.txtAnteil_TextChanged

        ' If the rows other than the last already exceed 100, the edited row is cut back;
        ' otherwise the last row takes up the difference. With 60, 30, 10, setting row 0 to 65
        ' gives a sum of 105 and 95 without the last row, so the last row becomes 100 - 105 + 10 =
        ' 5. Setting row 0 to 80 gives 120, and 110 exceeds 100, so row 0 becomes 100 - 120 + 80 =
        ' 60.
        If summeAnteile - CDbl(txtArrayAnteil(gasAnzahl).Text) > 100 Then
            txtArrayAnteil(index).Text = _
                        (100 - summeAnteile + CDbl(txtArrayAnteil(index).Text)).ToString()
        Else
            ' The new value is written with the current culture's number format, which CDbl reads
            ' back on the next check.
            txtArrayAnteil(gasAnzahl).Text = _
                        (100 - summeAnteile + CDbl(txtArrayAnteil(gasAnzahl).Text)).ToString()
        End If

        ' When the edited row is the last one, its handler is attached once, not twice.
        AddHandler txtArrayAnteil(index).TextChanged, _
                   AddressOf Me.txtAnteil_TextChanged
        If index <> gasAnzahl Then
            AddHandler txtArrayAnteil(gasAnzahl).TextChanged, _
                       AddressOf Me.txtAnteil_TextChanged
        End If

    End Sub
End Class
