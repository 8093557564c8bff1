' The main form's flat profile combo box and its group boxes, whose frame is drawn as one plain line.
Public Class BorderedComboBox
    Inherits ComboBox
End Class

Public Class BorderedGroupBox
    Inherits GroupBox

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim iTop As Integer = Me.Font.Height \ 2
        e.Graphics.Clear(Me.BackColor)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, iTop, Me.Width - 1, Me.Height - iTop - 1)
        Dim oSize As SizeF = e.Graphics.MeasureString(Me.Text, Me.Font)
        e.Graphics.FillRectangle(New SolidBrush(Me.BackColor), 6, 0, oSize.Width, oSize.Height)
        e.Graphics.DrawString(Me.Text, Me.Font, New SolidBrush(Me.ForeColor), 6, 0)
    End Sub
End Class
