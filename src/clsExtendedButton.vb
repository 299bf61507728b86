' Replaces the default look of a disabled flat button, when a colour scheme is active, with the
' scheme's disabled colour: it clears to the back colour, draws a border only if the flat border
' size is positive, and centres the text. Every other case uses normal painting.
Imports System.Windows.Forms

Public Class clsExtendedButton
    Inherits Button

    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        If Enabled = False And Me.FlatStyle = FlatStyle.Flat And AncestralSourcesGlobals.ColourSchemeCurrent IsNot Nothing Then
            Dim G As Graphics = pevent.Graphics

            G.Clear(Me.BackColor)
            If Me.FlatAppearance.BorderSize > 0 Then
                ControlPaint.DrawBorder(G, Me.ClientRectangle, AncestralSourcesGlobals.ColourSchemeCurrent.ColourDisabled, ButtonBorderStyle.Solid)
            End If

            Dim StringBrush As New SolidBrush(AncestralSourcesGlobals.ColourSchemeCurrent.ColourDisabled)
            Dim StringFormat As New StringFormat With {
                .Alignment = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
            }

            ' Strips every ampersand, so mnemonic markers are not drawn.
            G.DrawString(Me.Text.Replace("&", ""), Me.Font, StringBrush, Me.ClientRectangle, StringFormat)
            StringBrush.Dispose()
            StringFormat.Dispose()
        Else
            MyBase.OnPaint(pevent)
        End If
    End Sub
End Class
