Public Module Module_JK_Funkcje

    ''' <summary>
    ''' The value, or _Domyslna where the value is Nothing or DBNull.
    ''' </summary>
    Public Function JK_Null(_Wartosc As Object, _Domyslna As Object) As Object
        If _Wartosc Is Nothing OrElse IsDBNull(_Wartosc) Then
            Return _Domyslna
        End If
        Return _Wartosc
    End Function

    ''' <summary>
    ''' Lets the window process its waiting messages during a long loop.
    ''' </summary>
    Public Sub oo()
        Application.DoEvents()
    End Sub

End Module

Public Module JK_Funkcje_DGV

    ''' <summary>
    ''' The library's grid colours: white background, light alternating rows, flat blue headers.
    ''' </summary>
    Public Sub JK_Funkcje_DGV_Set_Default_Colors(_Dgv As DataGridView)
        _Dgv.BackgroundColor = Color.White
        _Dgv.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        _Dgv.EnableHeadersVisualStyles = False
        _Dgv.ColumnHeadersDefaultCellStyle.BackColor = Color.LightSteelBlue
    End Sub

End Module
