Imports JK_Bibliotekax_4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits Form_Pusta

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed objects are released only on an explicit Dispose call. On the finalizer path
        ' (Disposing False), other objects may already have been finalized, so they are not
        ' touched.
        If Disposing Then
            ' This check covers the case where components was never created, so Dispose does not
            ' fail when there is nothing to release.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed last and on both paths, so Form_Pusta and the control tree
        ' are cleaned up even when components is Nothing.
        MyBase.Dispose(Disposing)
    End Sub

End Class
