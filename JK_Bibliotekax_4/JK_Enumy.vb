''' <summary>
''' Node kinds and levels of the status tree (Form_StatusTree_Opis_AddNew).
''' </summary>
Public NotInheritable Class JK_TreeView

    Public Enum _TN_Status
        Ikona_Info = 0
        Ikona_Error = 1
        Ikona_Warning = 2
    End Enum

    Public Enum _TN_Poziom
        Poziom_0 = 0
        Poziom_1 = 1
        Poziom_2 = 2
        Poziom_3 = 3
        Poziom_4 = 4
    End Enum

End Class

''' <summary>
''' Images, backgrounds and icons that the status tree and JK_Komunikat take.
''' </summary>
Public NotInheritable Class JK_Funkcje_Graficzne

    ''' <summary>Index of a node's image in the status tree's image list.</summary>
    Public Enum _TN_Image
        Info = 17
        [Error] = 20
    End Enum

    Public Enum _Tlo
        Domyslne = 0
        Brak = 1
        Tlo_Czerwone = 2
    End Enum

    Public Enum _Ikona
        Uwaga = 20
        Ikona_Stop_64 = 21
    End Enum

    Public Enum _Button_Ikona
        Brak = 0
        OK = 1
        Button_Usuń = 2
    End Enum

    ''' <summary>
    ''' The background colour of a node or message; Domyslne and Brak leave the window's own.
    ''' </summary>
    Friend Shared Function Kolor_Tla(_Rodzaj As _Tlo) As Color
        Return If(_Rodzaj = _Tlo.Tlo_Czerwone, Color.MistyRose, Color.Empty)
    End Function

End Class
