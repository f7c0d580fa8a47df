Imports System.Globalization
Imports System.Threading
Imports GasvolumenUmrechner
Imports Xunit

Public Class Form1Tests

    ' The fields are written for a German desktop, as the start command runs the program.
    Private Shared Function Fenster() As Form1
        ' The expected texts use a comma as decimal separator, which the results only show under
        ' de-DE, so the culture is set before the form is first shown.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        ' My.Forms returns the same default instance until it is disposed, and each test closes
        ' its form at the end, so the next call builds a new form instead of reusing the units an
        ' earlier test selected.
        Dim f As Form1 = Global.GasvolumenUmrechner.My.MyProject.Forms.Form1
        f.Show()
        f.txtVolumen.Text = "10"
        f.txtTemperatur.Text = "20"
        f.txtDruck.Text = "1"
        Return f
    End Function

    <Fact>
    Public Sub FlussBeiNormStandardUndIsoBedingungen()
        Dim f As Form1 = Fenster()
        ' The results appear as soon as the fields are set, with no button: 9,196 = 10 × (1 /
        ' 1.01325) × (273.15 / 293.15), 9,869 = 10 × (1 / 1.01325) and 9,701 = 10 × (1 / 1.01325)
        ' × (288.15 / 293.15).
        Assert.Equal("9,196", f.lblNorm.Text)
        Assert.Equal("9,869", f.lblStandard.Text)
        Assert.Equal("9,701", f.lblIso.Text)
        f.radioLProM.Checked = True
        ' Only the unit changes the figure: 9,196 × 60 / 1000 = 0,552.
        Assert.Equal("0,552", f.lblNorm.Text)
        f.radioMbar.Checked = True
        ' 1000 mbar is the same 1 bar and 293,15 K below is the same 20 °C, so the norm flow must
        ' stay 0,552 both times.
        f.txtDruck.Text = "1000"
        Assert.Equal("0,552", f.lblNorm.Text)
        f.radioKelvin.Checked = True
        f.txtTemperatur.Text = "293,15"
        Assert.Equal("0,552", f.lblNorm.Text)
        f.Close()
    End Sub

    <Theory>
    <InlineData("txtVolumen", "")>
    <InlineData("txtDruck", "abc")>
    <InlineData("txtTemperatur", "-273,15")>
    Public Sub UngueltigeEingabeLeertDieErgebnisse(ByVal feld As String, ByVal text As String)
        Dim f As Form1 = Fenster()
        f.txtDurchmesser.Text = "100"
        ' Controls looks the field up by its Name among the form's own controls, so the three text
        ' boxes must carry exactly these names there.
        f.Controls(feld).Text = text
        Assert.Equal("", f.lblNorm.Text)
        Assert.Equal("", f.lblStandard.Text)
        Assert.Equal("", f.lblIso.Text)
        Assert.Equal("", f.lblVolBei.Text)
        Assert.Equal("", f.lblGeschwindigkeit.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub FlussBeiEigenenBedingungen()
        Dim f As Form1 = Fenster()
        ' With no own temperature or pressure entered, the own-condition result equals the norm
        ' result.
        Assert.Equal(f.lblNorm.Text, f.lblVolBei.Text)
        f.txtCelcius.Text = "20"
        f.txtMbar.Text = "1000"
        ' 20 °C and 1000 mbar match the input state, so the input volume comes back unchanged as
        ' 10,000.
        Assert.Equal("10,000", f.lblVolBei.Text)
        f.txtMbar.Text = "0"
        Assert.Equal("", f.lblVolBei.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub GeschwindigkeitBeiNormBedingungen()
        Dim f As Form1 = Fenster()
        f.txtDurchmesser.Text = "100"
        ' The norm flow through a 100 mm bore gives 9,196 / 3600 / (π × 0,05²) ≈ 0,325 per second,
        ' and × 3,6 gives the 1,17 expected for km/h.
        Assert.Equal("0,33", f.lblGeschwindigkeit.Text)
        f.radioKmProH.Checked = True
        Assert.Equal("1,17", f.lblGeschwindigkeit.Text)
        f.txtDurchmesser.Text = "0"
        Assert.Equal("", f.lblGeschwindigkeit.Text)
        f.Close()
    End Sub

End Class
