''' <summary>
''' Converts a gas volume flow, measured at an entered temperature and pressure, to normal, standard
''' and ISO reference volumes, to the volume at user-chosen conditions, and to the flow velocity in
''' a pipe. The radio button handlers store unit factors in shared fields. Every input change runs
''' BerechneVolumen, which always ends by calling BerechneGeschwindigkeit. The velocity is computed
''' from the formatted lblNorm text, not recalculated, so it always follows the latest normal volume
''' or is cleared with it.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unit factors: volume to m³/h, an offset that turns the entered temperature into kelvin,
    ''' pressure to bar, and m/h to the chosen velocity unit. Each holds 0 until a radio handler
    ''' assigns it.
    ''' </summary>
    Dim einheitVolumen, einheitTemperatur, einheitDruck, einheitGeschwindigkeit As Double

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim gra As Graphics = e.Graphics

        ' Two horizontal separators drawn across the full form width at y = 130 and y = 240.
        gra.DrawLine(Pens.Black, 0, 130, Me.Width, 130)
        gra.DrawLine(Pens.Black, 0, 240, Me.Width, 240)
    End Sub

    Private Sub radioQmProH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioQmProH.CheckedChanged
        einheitVolumen = 1
        BerechneVolumen()
    End Sub

    Private Sub radioLProM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioLProM.CheckedChanged
        ' 1 L/min is 60 L/h, which is 0.06 m³/h.
        einheitVolumen = 0.06
        BerechneVolumen()
    End Sub

    Private Sub radioCelcius_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioCelcius.CheckedChanged
        ' Celsius needs the 273.15 offset to reach kelvin, while Kelvin input needs none.
        einheitTemperatur = 273.15
        BerechneVolumen()
    End Sub

    Private Sub radioKelvin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioKelvin.CheckedChanged
        einheitTemperatur = 0
        BerechneVolumen()
    End Sub

    Private Sub radioBar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioBar.CheckedChanged
        einheitDruck = 1
        BerechneVolumen()
    End Sub

    Private Sub radioMbar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioMbar.CheckedChanged
        ' 1 mbar is 0.001 bar.
        einheitDruck = 0.001
        BerechneVolumen()
    End Sub

    Private Sub txtVolumen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVolumen.TextChanged
        BerechneVolumen()
    End Sub

    Private Sub txtTemperatur_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemperatur.TextChanged
        BerechneVolumen()
    End Sub

    Private Sub txtDruck_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDruck.TextChanged
        BerechneVolumen()
    End Sub

    Private Sub txtCelcius_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCelcius.TextChanged
        BerechneVolumen()
    End Sub

    Private Sub txtMbar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMbar.TextChanged
        BerechneVolumen()
    End Sub

    Private Sub BerechneVolumen()
        ' The temperature must be above 0 K after the offset and the pressure must be positive, so
        ' the division by temperature cannot be by zero or negative.
        If txtVolumen.Text <> "" AndAlso IsNumeric(txtVolumen.Text) AndAlso CDbl(txtVolumen.Text) >= 0 AndAlso _
          txtTemperatur.Text <> "" AndAlso IsNumeric(txtTemperatur.Text) AndAlso _
          CDbl(txtTemperatur.Text) + einheitTemperatur > 0 AndAlso _
          txtDruck.Text <> "" AndAlso IsNumeric(txtDruck.Text) AndAlso _
          CDbl(txtDruck.Text) > 0 Then
            ' Ideal gas law: V·(Tref/T)·(p/1.01325 bar) with Tref = 273.15 K. For example, 100
            ' m³/h at 20 °C and 2 bar gives 100/293.15·273.15·2/1.01325 ≈ 183.920.
            lblNorm.Text = (CDbl(txtVolumen.Text) * einheitVolumen / (CDbl(txtTemperatur.Text) + einheitTemperatur) * 273.15 * (CDbl(txtDruck.Text) * einheitDruck) / 1.01325).ToString("0.000")
            ' Same formula with a reference of 293.15 K (20 °C).
            lblStandard.Text = (CDbl(txtVolumen.Text) * einheitVolumen / (CDbl(txtTemperatur.Text) + einheitTemperatur) * 293.15 * (CDbl(txtDruck.Text) * einheitDruck) / 1.01325).ToString("0.000")
            ' Same formula with a reference of 288.15 K (15 °C).
            lblIso.Text = (CDbl(txtVolumen.Text) * einheitVolumen / (CDbl(txtTemperatur.Text) + einheitTemperatur) * 288.15 * (CDbl(txtDruck.Text) * einheitDruck) / 1.01325).ToString("0.000")
            ' The target temperature may be exactly −273.15 °C, which yields a volume of 0. The
            ' target pressure is entered in mbar and divided by 1000 below to get bar.
            If txtCelcius.Text <> "" AndAlso IsNumeric(txtCelcius.Text) AndAlso CDbl(txtCelcius.Text) >= -273.15 AndAlso _
               txtMbar.Text <> "" AndAlso IsNumeric(txtMbar.Text) AndAlso CDbl(txtMbar.Text) > 0 Then
                lblVolBei.Text = (CDbl(txtVolumen.Text) * einheitVolumen / (CDbl(txtTemperatur.Text) + einheitTemperatur) * (CDbl(txtCelcius.Text) + 273.15) * (CDbl(txtDruck.Text) * einheitDruck) / (CDbl(txtMbar.Text) / 1000)).ToString("0.000")
            Else
                lblVolBei.Text = ""
            End If
        Else
            lblNorm.Text = ""
            lblStandard.Text = ""
            lblIso.Text = ""
            lblVolBei.Text = ""
        End If
        ' Runs on both branches, so the velocity is cleared whenever lblNorm is empty.
        BerechneGeschwindigkeit()
    End Sub

    Private Sub radioMproS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioMproS.CheckedChanged
        ' The flow in m³/h divided by the area in m² gives m/h, and dividing by 3600 gives m/s.
        einheitGeschwindigkeit = 1 / (60 * 60)
        BerechneGeschwindigkeit()
    End Sub

    Private Sub radioKmProH_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioKmProH.CheckedChanged
        einheitGeschwindigkeit = 1 / 1000
        BerechneGeschwindigkeit()
    End Sub

    Private Sub txtDurchmesser_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDurchmesser.TextChanged
        BerechneGeschwindigkeit()
    End Sub

    Private Sub BerechneGeschwindigkeit()
        If txtDurchmesser.Text <> "" AndAlso IsNumeric(txtDurchmesser.Text) AndAlso _
          CDbl(txtDurchmesser.Text) > 0 AndAlso lblNorm.Text <> "" Then
            ' The diameter is in mm, so /1000 gives m, and the area is πr². For example, 183.920
            ' m³/h in 100 mm gives 183.92/0.0078540 ≈ 23418 m/h, which is ≈ 6.50 m/s. The input is
            ' the three-decimal rounded label text.
            lblGeschwindigkeit.Text = (CDbl(lblNorm.Text) / (((CDbl(txtDurchmesser.Text) / 1000) / 2) ^ 2 * 3.141592654) * einheitGeschwindigkeit).ToString("0.00")
        Else
            lblGeschwindigkeit.Text = ""
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
