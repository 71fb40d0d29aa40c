' Sets up a viewer-control form: on load it fixes the ranges and starting values of the rotation,
' scale and shift scroll bars. Four colour swatches share one ColorDialog, and each keeps its
' picked colour in its own BackColor. Four radio buttons move the three rotation bars to fixed
' angle presets. The exit button closes the Side_Random form and then this one.
Option Strict Off


Public Class Rotation_Image

    Private obj As Object

    Private Sub Rotation_Image_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Ship viewpoint
        Me.HScrollBarXRotation.Minimum = 0
        ' Each rotation bar spans 0 to 180, which leaves room for the preset angles (up to 165)
        ' further down.
        Me.HScrollBarXRotation.Maximum = 180
        Me.HScrollBarYRotation.Minimum = 0
        Me.HScrollBarYRotation.Maximum = 180
        Me.HScrollBarZRotation.Minimum = 0
        Me.HScrollBarZRotation.Maximum = 180

        'Scale up
        Me.HScrollBarScaleUp.Minimum = 1
        Me.HScrollBarScaleUp.Maximum = 20


        'Shift 
        X_Shift.Minimum = 0
        X_Shift.Maximum = 1000
        ' 500 is the midpoint of 0 to 1000, so each shift starts centred with equal room to move
        ' either way.
        X_Shift.Value = 500

        Y_Shift.Minimum = 0
        Y_Shift.Maximum = 1000
        Y_Shift.Value = 500

    End Sub


    Private Sub TxtShip_Surface_MouseClick(sender As Object, e As MouseEventArgs) Handles TxtShip_Surface.MouseClick

        ' The one ColorDialog is reused by all four swatches, so it is seeded with this swatch's
        ' current colour first; on Cancel, BackColor stays unchanged.
        With ColorDialog
            .AllowFullOpen = True
            .Color = TxtShip_Surface.BackColor

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TxtShip_Surface.BackColor = .Color
            End If

        End With
    End Sub

    Private Sub TxtShip_Line_MouseClick(sender As Object, e As MouseEventArgs) Handles TxtShip_Line.MouseClick

        With ColorDialog
            .AllowFullOpen = True
            .Color = TxtShip_Line.BackColor

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TxtShip_Line.BackColor = .Color
            End If

        End With

    End Sub

    Private Sub TxtFPSO_Line_MouseClick(sender As Object, e As MouseEventArgs) Handles TxtFPSO_Line.MouseClick

        With ColorDialog
            .AllowFullOpen = True

            .Color = TxtFPSO_Line.BackColor

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TxtFPSO_Line.BackColor = .Color
            End If

        End With

    End Sub

    Private Sub TxtFPSO_Surface_MouseClick(sender As Object, e As MouseEventArgs) Handles TxtFPSO_Surface.MouseClick

        With ColorDialog
            .AllowFullOpen = True

            .Color = TxtFPSO_Surface.BackColor

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                TxtFPSO_Surface.BackColor = .Color
            End If

        End With

    End Sub

    Private Sub Top_CheckedChanged(sender As Object, e As EventArgs) Handles TopView.CheckedChanged
        ' CheckedChanged also fires when a button is unchecked, so only the newly checked preset
        ' writes its angles; values above 100 rely on Load having raised Maximum to 180.
        If TopView.Checked Then
            HScrollBarXRotation.Value = 45
            HScrollBarYRotation.Value = 155
            HScrollBarZRotation.Value = 165
        End If
    End Sub


    Private Sub Side_CheckedChanged(sender As Object, e As EventArgs) Handles Side.CheckedChanged
        If Side.Checked Then
            HScrollBarXRotation.Value = 135
            HScrollBarYRotation.Value = 155
            HScrollBarZRotation.Value = 165

        End If
    End Sub

    Private Sub Front_CheckedChanged(sender As Object, e As EventArgs) Handles Front.CheckedChanged
        If Front.Checked Then
            HScrollBarXRotation.Value = 135
            HScrollBarYRotation.Value = 155
            HScrollBarZRotation.Value = 75
        End If
    End Sub

    Private Sub Random_CheckedChanged(sender As Object, e As EventArgs) Handles Random.CheckedChanged
        If Random.Checked Then
            ' Random sets all three angles to their minimum, 0.
            HScrollBarXRotation.Value = 0
            HScrollBarYRotation.Value = 0
            HScrollBarZRotation.Value = 0
        End If
    End Sub

    Private Sub exit_Anima_Click(sender As Object, e As EventArgs) Handles exit_Anima.Click

        ' The Side_Random form is closed before this form.
        My.Forms.Side_Random.Close()
        Me.Close()
    End Sub
End Class
