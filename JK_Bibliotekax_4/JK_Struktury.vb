Namespace JK_Struktury

    ''' <summary>
    ''' The program's own parameters: each registered with a name, a default and a group, shown
    ''' by group in the parameters window and kept across starts in the registry.
    ''' </summary>
    Public Class MyApp_Par_Dodatkowe_Class

        Public Class Par_Dodatkowy

            Public Enum MyApp_Par_Dodatkowe_Enum_Typ_Elementow
                TextBox = 0
                ''' <summary>The value is one of the registered values.</summary>
                ComboBox = 1
            End Enum

            Public Nazwa As String
            Public Wartosc As String
            Public Grupa As String
            ''' <summary>A hidden parameter is kept but not shown in the parameters window.</summary>
            Public Ukryty As Boolean
            Public Typ As MyApp_Par_Dodatkowe_Enum_Typ_Elementow
            Public Wartosci As String()

        End Class

        Friend ReadOnly Lista As New List(Of Par_Dodatkowy)

        ''' <summary>The registry key (under the user's Software\JK) that keeps the values.</summary>
        Private ReadOnly _Klucz As String = Application.ProductName & "\Parametry"

        ''' <summary>
        ''' Registers a parameter (again): its value is the one kept from an earlier start, else
        ''' the default.
        ''' </summary>
        Public Sub AddNew(_Ukryty As Boolean, _Nazwa As String, _Domyslna As String, _Grupa As String,
                          Optional _Typ As Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow = Par_Dodatkowy.MyApp_Par_Dodatkowe_Enum_Typ_Elementow.TextBox,
                          Optional _Wartosci As String() = Nothing)
            Dim _Parametr As Par_Dodatkowy = Lista.Find(Function(p) p.Nazwa = _Nazwa)
            If _Parametr Is Nothing Then
                _Parametr = New Par_Dodatkowy With {.Nazwa = _Nazwa}
                Lista.Add(_Parametr)
            End If
            _Parametr.Ukryty = _Ukryty
            _Parametr.Grupa = _Grupa
            _Parametr.Typ = _Typ
            _Parametr.Wartosci = _Wartosci
            _Parametr.Wartosc = JK_Rejestr_Odczytaj(_Klucz, _Nazwa, _Domyslna)
        End Sub

        ''' <summary>
        ''' The value of a registered parameter; "" for a name that is not registered.
        ''' </summary>
        Public Function Wartosc(_Nazwa As String) As String
            Dim _Parametr As Par_Dodatkowy = Lista.Find(Function(p) p.Nazwa = _Nazwa)
            Return If(_Parametr Is Nothing, "", _Parametr.Wartosc)
        End Function

        ''' <summary>
        ''' Sets and keeps the value of a registered parameter (the parameters window saves so).
        ''' </summary>
        Public Sub Ustaw(_Nazwa As String, _Wartosc As String)
            Lista.Find(Function(p) p.Nazwa = _Nazwa).Wartosc = _Wartosc
            JK_Rejestr_Zapisz(_Klucz, _Nazwa, _Wartosc)
        End Sub

    End Class

End Namespace

Public Module JK_Module1

    Public MyApp_Par_Dodatkowe As New JK_Struktury.MyApp_Par_Dodatkowe_Class

End Module

Public Module Module_JK_Rejestry

    Private Const Klucz_Glowny As String = "Software\JK\"

    ''' <summary>
    ''' A value kept in the user's registry under Software\JK\_Klucz, or _Domyslna where none is.
    ''' </summary>
    Public Function JK_Rejestr_Odczytaj(_Klucz As String, _Nazwa As String, _Domyslna As String) As String
        Using _Rejestr As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Klucz_Glowny & _Klucz)
            If _Rejestr Is Nothing Then
                Return _Domyslna
            End If
            Return _Rejestr.GetValue(_Nazwa, _Domyslna).ToString
        End Using
    End Function

    Public Sub JK_Rejestr_Zapisz(_Klucz As String, _Nazwa As String, _Wartosc As String)
        Using _Rejestr As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Klucz_Glowny & _Klucz)
            _Rejestr.SetValue(_Nazwa, _Wartosc)
        End Using
    End Sub

End Module
