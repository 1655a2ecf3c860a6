' Wires the form's ControlAdded and GotFocus events to handlers with empty bodies, so neither
' event runs code here.
Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    Private Sub FRM_M52_001_ControlAdded(sender As Object, e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

    End Sub

    Private Sub FRM_M52_001_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus

    End Sub

End Class
