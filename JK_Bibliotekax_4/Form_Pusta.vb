''' <summary>
''' The library's empty form that the program's windows inherit: a title strip at the top (the
''' title and the link to the parameters window), a status strip at the bottom (status icon and
''' text, which open the status window), and the hover handlers for the form's controls.
''' </summary>
Public Class Form_Pusta
    Inherits Form

    Public SS_Gorny As New StatusStrip With {.Dock = DockStyle.Top, .SizingGrip = False}
    Public TSSL_Label_Tytul As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
    Public TSSL_Parametry As New ToolStripStatusLabel("Parametry") With {.IsLink = True}
    Public SS_Dolny As New StatusStrip
    Public TSSL_Status As New ToolStripStatusLabel With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
    Public _Form_Opcje As New JK_Form_Opcje

    ''' <summary>
    ''' The forms alive now: TSL_Status_Ustaw_Ikone writes into their status strips.
    ''' </summary>
    Friend Shared ReadOnly _Formy As New List(Of Form_Pusta)

    Private _Kolor_Przed_Najazdem As Color

    Public Sub New()
        SS_Gorny.Items.AddRange({TSSL_Label_Tytul, TSSL_Parametry})
        SS_Dolny.Items.Add(TSSL_Status)
        Controls.Add(SS_Gorny)
        Controls.Add(SS_Dolny)
        AddHandler TSSL_Parametry.Click, Sub() _Form_Opcje.Pokaz(Me)
        AddHandler TSSL_Status.Click, Sub() JK_Form_Status.Aktywny.Show()
        _Formy.Add(Me)
        AddHandler Disposed, Sub() _Formy.Remove(Me)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        TSSL_Label_Tytul.Text = Text
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Hover handlers: the control under the mouse is written in blue until the mouse leaves it.
    ''' </summary>
    Public Sub JK_MouseEnter(sender As Object, e As EventArgs)
        _Kolor_Przed_Najazdem = sender.ForeColor
        sender.ForeColor = Color.Blue
    End Sub

    Public Sub JK_MouseLeave(sender As Object, e As EventArgs)
        sender.ForeColor = _Kolor_Przed_Najazdem
    End Sub

End Class
