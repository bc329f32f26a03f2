''' <summary>
''' Key-press handlers for Windows Forms text boxes. Setting e.Handled swallows the key: NumberOnly
''' lets through only numeric and control characters, and DigitOnly also allows ".".
''' </summary>
Public Module ShareLibrary

    Public Sub NumberOnly_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Public Sub DigitOnly_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsNumber(e.KeyChar) AndAlso e.KeyChar <> "." AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

    End Sub

End Module
