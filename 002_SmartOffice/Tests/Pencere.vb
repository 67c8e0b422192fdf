''' <summary>
''' Runs a step that opens modal windows and answers them as a user does: the print dialog with OK,
''' a print preview closed once basildi says its pages are drawn (or after 30 s), every other window
''' but keep and those that birak picks (they close themselves) closed. Returns the titles and text boxes of the windows it closed.
''' </summary>
Friend Module Pencere
    Public Function Pencereler(ByVal keep As Form, ByVal adim As Action, Optional ByVal basildi As Func(Of Boolean) = Nothing,
                               Optional ByVal birak As Func(Of Form, Boolean) = Nothing) As String
        Dim metin As String = "", tik As Integer
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   tik += 1
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot keep AndAlso x.Text <> "Printing" AndAlso (birak Is Nothing OrElse Not birak(x))).ToList()
                                       If f.Text = "Print" Then
                                           f.DialogResult = DialogResult.OK
                                       ElseIf Not TypeOf f Is PrintPreviewDialog OrElse basildi Is Nothing OrElse basildi() OrElse tik > 100 Then
                                           metin &= f.Text & vbLf & String.Join(vbLf, f.Controls.OfType(Of TextBox)().Select(Function(x) x.Text))
                                           f.Close()
                                       End If
                                   Next
                               End Sub
            t.Start()
            adim()
        End Using
        Return metin
    End Function
End Module
