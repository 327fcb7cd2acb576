' Declares project-wide shared objects, created once when the module is first used.
Imports JK_Bibliotekax_4

Module Module_Form_Aktualizacja_Cen
    Public JK_Progres As New JK_Progress
    Public _Status As New JK_Form_Status
    Public DataTable_CENY As New DataTable
    Public _Przedrostek_Waluty As String = ""

End Module
