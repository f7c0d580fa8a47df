Imports System.Globalization
Imports System.Threading
Imports GasgemischRechner
Imports Xunit

Public Class Form1Tests

    Private Shared Function Fenster() As Form1
        ' The expected figures use a point as decimal separator, so the culture is set to en-US
        ' before the form is built.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim f As Form1 = Global.GasgemischRechner.My.MyProject.Forms.Form1
        f.Show()
        Return f
    End Function

    Private Shared Sub Waehlen(ByVal f As Form1, ByVal zeile As Integer, ByVal gas As String)
        ' FindStringExact matches the whole item text and returns -1 when no item matches, which
        ' leaves the row with no selection.
        f.cboArrayBezeichnung(zeile).SelectedIndex = f.cboArrayBezeichnung(zeile).FindStringExact(gas)
    End Sub

    <Fact>
    Public Sub GemischAusStickstoffUndArgon()
        Dim f As Form1 = Fenster()
        ' A new form starts with a single row that holds the full 100 percent.
        Assert.Equal("100", f.txtArrayAnteil(0).Text)
        Waehlen(f, 0, "Nitrogen (N2)")
        Assert.Equal("1.000", f.lblArrayCFaktor(0).Text)
        Assert.Equal("1.2500", f.lblArrayDichte(0).Text)
        ' Lowering the only row below 100 adds a row that takes the rest, here 100 − 50 = 50.
        f.txtArrayAnteil(0).Text = "50"
        Assert.Equal(2, f.txtArrayAnteil.Length)
        Assert.Equal("50", f.txtArrayAnteil(1).Text)
        ' The mixture totals stay blank while any row has no gas chosen from the list.
        Assert.Equal("", f.lblCFaktorGesamt.Text)
        Waehlen(f, 1, "Argon (Ar)")
        Assert.Equal("1.167", f.lblCFaktorGesamt.Text)
        Assert.Equal("1.5170", f.lblDichteGesamt.Text)
        ' A name typed into the box, not chosen from the list, gives the row no values.
        f.txtArrayAnteil(1).Text = "30"
        ' Setting row 1 to 30 added row 2, which took 100 − 50 − 30 = 20.
        f.cboArrayBezeichnung(2).Text = "Helium"
        ' With row 0 at 40 the last row takes 100 − 40 − 30 = 30.
        f.txtArrayAnteil(0).Text = "40"
        Assert.Equal("", f.lblCFaktorGesamt.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AnteileBleibenBei100Prozent()
        Dim f As Form1 = Fenster()
        f.txtArrayAnteil(0).Text = "60"
        f.txtArrayAnteil(1).Text = "30"
        ' 60 + 30 leaves 10, which a new last row takes.
        Assert.Equal("10", f.txtArrayAnteil(2).Text)
        ' The other rows alone exceed 100, so the edited row is cut back.
        f.txtArrayAnteil(0).Text = "80"
        ' Rows 1 and 2 keep their 30 and 10, so the edited row can hold at most 100 − 30 − 10 =
        ' 60.
        Assert.Equal("60", f.txtArrayAnteil(0).Text)
        ' A non-numeric share turns into 0 and the last row takes the rest.
        f.txtArrayAnteil(1).Text = "x"
        Assert.Equal("0", f.txtArrayAnteil(1).Text)
        ' The last row takes 100 − 60 − 0 = 40.
        Assert.Equal("40", f.txtArrayAnteil(2).Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ZeileLoeschen()
        Dim f As Form1 = Fenster()
        ' The delete button stays hidden while only one row exists.
        Assert.False(f.btnArrayGasLoeschen(0).Visible)
        f.txtArrayAnteil(0).Text = "20"
        f.txtArrayAnteil(1).Text = "30"
        Waehlen(f, 0, "Air")
        Waehlen(f, 1, "Helium (He)")
        Waehlen(f, 2, "Xenon (Xe)")
        f.btnArrayGasLoeschen(0).PerformClick()
        ' Deleting row 0 moves the lower rows up, and the new last row is set to the rest, 100 −
        ' 30 = 70, not kept at its old 50.
        Assert.Equal(2, f.txtArrayAnteil.Length)
        Assert.Equal("Helium (He)", f.cboArrayBezeichnung(0).Text)
        Assert.Equal("30", f.txtArrayAnteil(0).Text)
        Assert.Equal("Xenon (Xe)", f.cboArrayBezeichnung(1).Text)
        Assert.Equal("70", f.txtArrayAnteil(1).Text)
        ' Each row puts five controls on the panel besides four others, so two rows give 14.
        Assert.Equal(4 + 2 * 5, f.pnlGase.Controls.Count)
        f.btnArrayGasLoeschen(1).PerformClick()
        ' With one row left it holds 100 again and its delete button is hidden.
        Assert.Equal("100", f.txtArrayAnteil(0).Text)
        Assert.False(f.btnArrayGasLoeschen(0).Visible)
        ' A large share that moves up keeps its value.
        f.txtArrayAnteil(0).Text = "10"
        f.txtArrayAnteil(1).Text = "80"
        f.txtArrayAnteil(2).Text = "5"
        f.btnArrayGasLoeschen(0).PerformClick()
        ' Setting row 2 to 5 left 95, so a fourth row took 5; after deleting row 0 the 80 and 5
        ' move up unchanged and the last row gets 100 − 80 − 5 = 15.
        Assert.Equal({"80", "5", "15"}, f.txtArrayAnteil.Select(Function(t) t.Text))
        f.Close()
    End Sub

End Class
