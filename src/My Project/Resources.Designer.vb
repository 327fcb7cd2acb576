Namespace My.Resources

    ''' <summary>
    ''' The program's images (My Project\Resources.resx).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private _Menedzer As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _Menedzer Is Nothing Then
                    _Menedzer = New Global.System.Resources.ResourceManager("JK_Aktualizacja_Cen_Optima.Resources", GetType(Resources).Assembly)
                End If
                Return _Menedzer
            End Get
        End Property

        Private Function Obraz(_Nazwa As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(_Nazwa), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property STOPY_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("STOPY_16x16")
            End Get
        End Property

        Friend ReadOnly Property Uwaga_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("Uwaga_16x16")
            End Get
        End Property

        Friend ReadOnly Property Uwaga_16x16_czerwone() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("Uwaga_16x16_czerwone")
            End Get
        End Property

        Friend ReadOnly Property Piorun_16x16_szary() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("Piorun_16x16_szary")
            End Get
        End Property

        Friend ReadOnly Property META_CZERWONA_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("META_CZERWONA_16x16")
            End Get
        End Property

        Friend ReadOnly Property META_Pomaranczowa_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("META_Pomaranczowa_16x16")
            End Get
        End Property

        Friend ReadOnly Property META_ZIELONA_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("META_ZIELONA_16x16")
            End Get
        End Property

        Friend ReadOnly Property Grad_niebieski_Jasny2() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("Grad_niebieski_Jasny2")
            End Get
        End Property

        Friend ReadOnly Property CheckBox_Checked_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("CheckBox_Checked_16x16")
            End Get
        End Property

        Friend ReadOnly Property CheckBox_UnChecked_16x16() As Global.System.Drawing.Bitmap
            Get
                Return Obraz("CheckBox_UnChecked_16x16")
            End Get
        End Property

    End Module

End Namespace
