''' <summary>
''' A moving bar that shows that work goes on; it is placed over a control of a form.
''' </summary>
Public Class JK_Progress
    Inherits ProgressBar

    Public Sub New()
        Style = ProgressBarStyle.Marquee
        Size = New Size(200, 20)
        Visible = False
    End Sub

End Class

Public Module Module_JK_Progres

    ''' <summary>
    ''' Shows the bar on the form, in the middle of the given control, in front of the others.
    ''' </summary>
    Public Sub JK_Progres_Pokaz_Center_Control(_Form As Form, _Progres As JK_Progress, _Kontrolka As Control)
        _Form.Controls.Add(_Progres)
        Dim _Miejsce As Point = _Form.PointToClient(_Kontrolka.PointToScreen(Point.Empty))
        _Progres.Location = New Point(_Miejsce.X + (_Kontrolka.Width - _Progres.Width) \ 2, _Miejsce.Y + (_Kontrolka.Height - _Progres.Height) \ 2)
        _Progres.Visible = True
        _Progres.BringToFront()
        _Progres.Refresh()
    End Sub

    ''' <summary>
    ''' Hides the bar and takes it off its form, so that it outlives the form.
    ''' </summary>
    Public Sub JK_Progres_Ukryj(_Progres As JK_Progress)
        _Progres.Visible = False
        _Progres.Parent?.Controls.Remove(_Progres)
    End Sub

    ''' <summary>
    ''' Tells the user that the program is busy (wait cursor) or ready again.
    ''' </summary>
    Public Sub JK_Powiedz(_Zajety As Boolean)
        Application.UseWaitCursor = _Zajety
        Cursor.Current = If(_Zajety, Cursors.WaitCursor, Cursors.Default)
    End Sub

End Module
