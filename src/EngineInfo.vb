Public Class EngineInfo

    Private Sub btnStackVelocityCalc_Click(sender As Object, e As EventArgs) Handles btnStackVelocityCalc.Click
        If txtStackDiameter.Text = "" Or txtStackDiameter.Text = "0" Or txtStackExitFlowRate.Text = "" Or txtStackExitFlowRate.Text = "0" Then
            MsgBox("Unable to calculate.  Please check that the Stack Internal Diameter and Stack Exit Flow Rate are not zero or blank.")
        Else
            Dim SQDiameter As Double
            SQDiameter = Val(txtStackDiameter.Text)
            ' The text test above only rejects a literal "0". Entries like "0.0" or "." pass it
            ' and Val reads them as 0, so this check stops them before the division.
            If (SQDiameter = 0) Then
                MsgBox("Diameter cannot equal zero", MsgBoxStyle.Exclamation, "Invalid Parameter")
                Exit Sub
            End If
            Dim StackSQVelocity As Double
            ' Velocity = flow / (π d² / 4). Example: 0.5 m^3/s through a 0.1 m diameter gives 0.5
            ' / 0.0078540 = 63.66198 m/s.
            StackSQVelocity = (Val(txtStackExitFlowRate.Text) / ((Math.PI * (SQDiameter ^ 2)) / 4))
            txtStackVelocity.Text = StackSQVelocity.ToString("0.00000", Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub btnStackExitFlowRateCalc_Click(sender As Object, e As EventArgs) Handles btnStackExitFlowRateCalc.Click
        If txtStackDiameter.Text = "" Or txtStackDiameter.Text = "0" Or txtStackVelocity.Text = "" Or txtStackVelocity.Text = "0" Then
            MsgBox("Unable to calculate.  Please check that the Stack Internal Diameter and Stack Exit Velocity are not zero or blank.")
        Else
            Dim SQDiameter As Double
            SQDiameter = Val(txtStackDiameter.Text)
            Dim StackSQFlowRate As Double
            ' No zero guard is needed here: a diameter of "0.0" passes the text test but only
            ' gives a flow of 0, with no division.
            StackSQFlowRate = Val(txtStackVelocity.Text) * Math.PI * (SQDiameter ^ 2) / 4
            txtStackExitFlowRate.Text = StackSQFlowRate.ToString("0.00000", Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    Private Sub EngineInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.cbDieselEFUnits.SelectedIndex = 0
        ' Setting this index raises SelectedIndexChanged, which sets Label1 to "Engine
        ' Horsepower:".
        Me.cbEngineAnnualUsageUnits.SelectedIndex = 0
        ' Index 0 is the "<-Select->" placeholder, not an orientation.
        Me.cbStackOrientation.SelectedIndex = 0
        GF.EngineScreen = Me
    End Sub

    Private Sub btnStackParamLookUp_Click(sender As Object, e As EventArgs) Handles btnStackParamLookUp.Click
        Dim frmSelectForm As New SelectForm
        ' Show is modeless, so this screen stays usable and each click opens another SelectForm.
        frmSelectForm.Show()
    End Sub

    Private Sub txtEngineHP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEngineHP.KeyPress   'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        ' Only digits, the decimal point and Backspace get through, so no minus sign can
        ' be typed. More than one point can, and Val stops reading at the second one.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)    'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtEngineLoadFactor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEngineLoadFactor.KeyPress   'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)
    End Sub

    Private Sub txtEngineAnnualUsage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEngineAnnualUsage.KeyPress   'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)
    End Sub

    Private Sub txtDieselEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDieselEF.KeyPress   'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back)    'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtDieselEmissions_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDieselEmissions.KeyPress    'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        ' The calculated result is written through Text, which raises no KeyPress, so this filter
        ' only limits what the user types into the box.
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtStackHeight_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStackHeight.KeyPress    'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtStackDiameter_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStackDiameter.KeyPress  'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtStackTemp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStackTemp.KeyPress  'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtStackVelocity_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStackVelocity.KeyPress  'Con KeyPress en VB utilizas la propiedad Handled EventArgs e para manejar si se maneja o no una pulsación de tecla
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub txtStackExitFlowRate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStackExitFlowRate.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = Keys.Back) 'Si pulsamos cualquier otra tecla distinta a un numero + el punto decimal. para que solo se puedan escribir numeros hay que ponerle 'Not' a la propiedad, si no le pones Not, sólo puedes escribir puntos, letras,...
    End Sub

    Private Sub btnDieselEmissionsCalc_Click(sender As Object, e As EventArgs) Handles btnDieselEmissionsCalc.Click
        Try
            Dim Control = 0.0

            Dim LoadFactor As Double
            ' The load factor is entered as a percentage, so 50 becomes 0.5.
            LoadFactor = Val(txtEngineLoadFactor.Text) / 100

            Dim AnnualUsage As Double
            AnnualUsage = Val(txtEngineAnnualUsage.Text)

            Dim EngineHP As Double
            EngineHP = Val(txtEngineHP.Text)

            Dim DieselEF As Double
            ' The annual usage units never enter the formula. Picking "gallons" only relabels the
            ' horsepower field through cbEngineAnnualUsageUnits_SelectedIndexChanged.
            If Me.cbDieselEFUnits.SelectedIndex = 0 Then
                DieselEF = Val(txtDieselEF.Text)
            Else
                ' The second item is g/kw-hr. Dividing by 1.34 (hp per kW) turns it into g/bhp-hr,
                ' so 1.34 g/kw-hr becomes 1.0.
                DieselEF = Val(txtDieselEF.Text) / 1.34
            End If

            Dim LbHrEmissions As Double
            ' 0.0022 converts grams to pounds, and Control is 0, so (1 - Control) leaves the
            ' product unchanged. Example: 0.15 g/bhp-hr × 100 hp × 0.5 × 200 h = 1500 g, × 0.0022
            ' = 3.3 lb.
            LbHrEmissions = DieselEF * EngineHP * LoadFactor * AnnualUsage * (1 - Control) * 0.0022

            ' ToString writes the full unrounded Double, unlike the five-decimal format used for
            ' the stack fields. Both write "." as the decimal point, which is what Val reads.
            txtDieselEmissions.Text = LbHrEmissions.ToString(Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            ' Only exceptions reach here. A blank field is read as 0 by Val and gives a result of
            ' 0, not this message.
            MsgBox("Data missing.  Please complete the missing engine information to calculate the annual emissions")
        End Try
    End Sub

    Private Sub cbEngineAnnualUsageUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbEngineAnnualUsageUnits.SelectedIndexChanged
        If cbEngineAnnualUsageUnits.SelectedIndex = 0 Then
            Label1.Text = "Engine Horsepower:"
        Else
            Label1.Text = "Energy Consumption Factor:"
        End If
    End Sub

    Private Sub btnHPLookUp_Click(sender As Object, e As EventArgs) Handles btnHPLookUp.Click
        ' Only a blank field is rejected. A "." reads as 0 and falls into the first band.
        If txtEngineHP.Text = "" Then
            MsgBox("The horsepower field above must be completed first.")
            Exit Sub
        End If

        ' HP is an Integer, so the Double from Val is rounded to the nearest whole number (halves
        ' go to even) before banding. 50.5 becomes 50 and lands in the first band, while 50.6
        ' becomes 51.
        Dim HP As Integer
        HP = Val(txtEngineHP.Text)

        ' The bands are contiguous on integers: each upper limit is one below the next band's
        ' lower limit (50/51, 100/101 … 4500/4501), so every HP matches exactly one branch. 0
        ' falls in the first band.
        If HP < 51 Then
            txtStackHeight.Text = "2.1"
            txtStackDiameter.Text = "0.06"
            txtStackTemp.Text = 813
            txtStackVelocity.Text = "47.1"
        ElseIf HP > 50 And HP < 101 Then
            txtStackHeight.Text = "2.4"
            txtStackDiameter.Text = "0.07"
            txtStackTemp.Text = 797
            txtStackVelocity.Text = "56.9"
        ElseIf HP > 100 And HP < 151 Then
            txtStackHeight.Text = "2.4"
            txtStackDiameter.Text = "0.09"
            txtStackTemp.Text = 755
            txtStackVelocity.Text = 53
        ElseIf HP > 150 And HP < 176 Then
            txtStackHeight.Text = "2.4"
            txtStackDiameter.Text = "0.1"
            txtStackTemp.Text = 795
            txtStackVelocity.Text = "46.9"
        ElseIf HP > 175 And HP < 201 Then
            txtStackHeight.Text = "2.9"
            txtStackDiameter.Text = "0.1"
            txtStackTemp.Text = 761
            txtStackVelocity.Text = "55.5"
        ElseIf HP > 200 And HP < 276 Then
            txtStackHeight.Text = 3
            txtStackDiameter.Text = "0.11"
            txtStackTemp.Text = 780
            txtStackVelocity.Text = "56.4"
        ElseIf HP > 275 And HP < 301 Then
            txtStackHeight.Text = 3
            txtStackDiameter.Text = "0.13"
            txtStackTemp.Text = 789
            txtStackVelocity.Text = "57.4"
        ElseIf HP > 300 And HP < 401 Then
            txtStackHeight.Text = 3
            txtStackDiameter.Text = "0.13"
            txtStackTemp.Text = 780
            txtStackVelocity.Text = "63.9"
        ElseIf HP > 400 And HP < 501 Then
            txtStackHeight.Text = "3.1"
            txtStackDiameter.Text = "0.15"
            txtStackTemp.Text = 770
            txtStackVelocity.Text = "59.4"
        ElseIf HP > 500 And HP < 601 Then
            txtStackHeight.Text = "3.4"
            txtStackDiameter.Text = "0.15"
            txtStackTemp.Text = 786
            txtStackVelocity.Text = "69.8"
        ElseIf HP > 600 And HP < 751 Then
            txtStackHeight.Text = "3.7"
            txtStackDiameter.Text = "0.2"
            txtStackTemp.Text = 764
            txtStackVelocity.Text = "57.8"
        ElseIf HP > 750 And HP < 826 Then
            txtStackHeight.Text = "3.7"
            txtStackDiameter.Text = "0.2"
            txtStackTemp.Text = 755
            txtStackVelocity.Text = "55.8"
        ElseIf HP > 825 And HP < 1151 Then
            txtStackHeight.Text = "3.8"
            txtStackDiameter.Text = "0.25"
            txtStackTemp.Text = 775
            txtStackVelocity.Text = "53.5"
        ElseIf HP > 1150 And HP < 1501 Then
            txtStackHeight.Text = "4.3"
            txtStackDiameter.Text = "0.25"
            txtStackTemp.Text = 750
            txtStackVelocity.Text = "52.2"
        ElseIf HP > 1500 And HP < 1851 Then
            txtStackHeight.Text = "4.9"
            txtStackDiameter.Text = "0.3"
            txtStackTemp.Text = 751
            txtStackVelocity.Text = "57.4"
        ElseIf HP > 1850 And HP < 2501 Then
            txtStackHeight.Text = "5.3"
            txtStackDiameter.Text = "0.36"
            txtStackTemp.Text = 750
            txtStackVelocity.Text = "51.8"
        ElseIf HP > 2500 And HP < 3501 Then
            txtStackHeight.Text = "6.1"
            txtStackDiameter.Text = "0.46"
            txtStackTemp.Text = 747
            txtStackVelocity.Text = "45.1"
        ElseIf HP > 3500 And HP < 4501 Then
            txtStackHeight.Text = "7.6"
            txtStackDiameter.Text = "0.51"
            txtStackTemp.Text = 753
            txtStackVelocity.Text = "45.6"
        ElseIf HP > 4500 Then
            txtStackHeight.Text = "7.6"
            txtStackDiameter.Text = "0.58"
            txtStackTemp.Text = 786
            txtStackVelocity.Text = 40
        End If

        ' Recomputes the exit flow rate from the filled-in velocity and diameter with the same
        ' area formula as btnStackExitFlowRateCalc_Click. For HP up to 50, 47.1 × π × 0.06² / 4
        ' gives 0.13317 m^3/s.
        Dim SQDiameter As Double
        Dim StackSQFlowRate As Double
        Try
            SQDiameter = Val(txtStackDiameter.Text)
            StackSQFlowRate = Val(txtStackVelocity.Text) * Math.PI * (SQDiameter ^ 2) / 4
            txtStackExitFlowRate.Text = StackSQFlowRate.ToString("0.00000", Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception

        End Try

    End Sub

End Class
