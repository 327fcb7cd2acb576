''' <summary>
''' The status window: the tree of steps (Form_StatusTree_Opis_AddNew) above the coloured
''' description (Form_Status_Dodaj_Opis). The window constructed last is the one that the status
''' functions write into; closing it only hides it.
''' </summary>
Public Class JK_Form_Status
    Inherits Form

    Public ReadOnly TV_Status As New TreeView With {.Dock = DockStyle.Fill, .ImageList = New ImageList}
    Public ReadOnly RTB_Opis As New RichTextBox With {.Dock = DockStyle.Fill, .ReadOnly = True, .BackColor = Color.White}

    Private Shared _Aktywny As JK_Form_Status

    Public Sub New()
        Text = "Status"
        ClientSize = New Size(640, 480)
        StartPosition = FormStartPosition.CenterScreen
        ' Blank placeholders stand for the node images, one per _TN_Image index.
        For i As Integer = 0 To JK_Funkcje_Graficzne._TN_Image.Error
            TV_Status.ImageList.Images.Add(New Bitmap(16, 16))
        Next
        Dim _Podzial As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal}
        _Podzial.Panel1.Controls.Add(TV_Status)
        _Podzial.Panel2.Controls.Add(RTB_Opis)
        Controls.Add(_Podzial)
        ' The description box gets its window now: Mono drops the colours of text written before.
        Dim _Okno_Opisu As IntPtr = RTB_Opis.Handle
        ' What was written before this window (at the start, before the program made its own) stays.
        If _Aktywny IsNot Nothing AndAlso Not _Aktywny.IsDisposed Then RTB_Opis.Rtf = _Aktywny.RTB_Opis.Rtf
        _Aktywny = Me
    End Sub

    ''' <summary>
    ''' The window that the status functions write into; made when the program has none.
    ''' </summary>
    Friend Shared ReadOnly Property Aktywny As JK_Form_Status
        Get
            If _Aktywny Is Nothing OrElse _Aktywny.IsDisposed Then
                _Aktywny = New JK_Form_Status
            End If
            Return _Aktywny
        End Get
    End Property

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
        MyBase.OnFormClosing(e)
    End Sub

End Class

Public Module Module_Form_Status

    ''' <summary>
    ''' Adds a line to the status window's description. A leading "#C" writes it red, "#P" orange;
    ''' each '|' starts a new line. _Przedrostek goes before the text; _Pokaz_Okno shows the window.
    ''' </summary>
    Public Sub Form_Status_Dodaj_Opis(_Opis As String, _Pokaz_Okno As Boolean, _Przedrostek As String, _Pogrubienie As Boolean, _Do_Logu As Boolean)
        Dim _Okno As JK_Form_Status = JK_Form_Status.Aktywny
        Dim _Kolor As Color = Color.Black
        If _Opis.StartsWith("#C") Then
            _Kolor = Color.Red
            _Opis = _Opis.Substring(2)
        ElseIf _Opis.StartsWith("#P") Then
            _Kolor = Color.Orange
            _Opis = _Opis.Substring(2)
        End If
        With _Okno.RTB_Opis
            Dim _Poczatek As Integer = .TextLength
            .AppendText(_Przedrostek & _Opis.Replace("|", vbLf) & vbLf)
            .Select(_Poczatek, .TextLength - _Poczatek)
            .SelectionColor = _Kolor
            .SelectionFont = New Font(.Font, If(_Pogrubienie, FontStyle.Bold, FontStyle.Regular))
            .Select(.TextLength, 0)
        End With
        If _Do_Logu Then
            LOG_Zapisz_do_LOGu(_Opis, "", "Ścieżka do plików LOG")
        End If
        If _Pokaz_Okno Then
            _Okno.Show()
        End If
    End Sub

End Module

Public Module Module_Form_StatusTree

    ''' <summary>
    ''' Adds a node to the status tree under the last node of a lower _Poziom (at the root where
    ''' none is), at _Indeks among its siblings (-1: last). Error nodes are red, warnings orange; _Tlo
    ''' colours the background, _Zaznacz selects the node, and its parents above _Poziom_Rozwiniecia
    ''' open.
    ''' </summary>
    Public Sub Form_StatusTree_Opis_AddNew(_Status As JK_TreeView._TN_Status, _Opis As String, _Poziom As JK_TreeView._TN_Poziom, _Indeks As Integer,
                                           _Obraz As JK_Funkcje_Graficzne._TN_Image, _Zaznacz As Boolean, _Tlo As JK_Funkcje_Graficzne._Tlo, _Poziom_Rozwiniecia As JK_TreeView._TN_Poziom)
        Dim _Drzewo As TreeView = JK_Form_Status.Aktywny.TV_Status
        Dim _Wezel As New TreeNode(_Opis.Replace("|", " ")) With {.ImageIndex = _Obraz, .SelectedImageIndex = _Obraz, .BackColor = JK_Funkcje_Graficzne.Kolor_Tla(_Tlo)}
        If _Status = JK_TreeView._TN_Status.Ikona_Error Then
            _Wezel.ForeColor = Color.Red
        ElseIf _Status = JK_TreeView._TN_Status.Ikona_Warning Then
            _Wezel.ForeColor = Color.Orange
        End If

        Dim _Galezie As TreeNodeCollection = _Drzewo.Nodes
        Do While _Galezie.Count > 0 AndAlso _Galezie(_Galezie.Count - 1).Tag < _Poziom
            _Galezie = _Galezie(_Galezie.Count - 1).Nodes
        Loop
        _Wezel.Tag = _Poziom
        If _Indeks < 0 OrElse _Indeks > _Galezie.Count Then
            _Galezie.Add(_Wezel)
        Else
            _Galezie.Insert(_Indeks, _Wezel)
        End If

        Dim _Rodzic As TreeNode = _Wezel.Parent
        While _Rodzic IsNot Nothing
            If _Rodzic.Level < _Poziom_Rozwiniecia Then _Rodzic.Expand()
            _Rodzic = _Rodzic.Parent
        End While
        If _Zaznacz Then
            _Drzewo.SelectedNode = _Wezel
        End If
    End Sub

End Module
