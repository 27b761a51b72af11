''' <summary>
''' Form whose window drops a shadow: CreateParams adds the drop-shadow class style to the base
''' parameters whenever a window handle is created.
''' </summary>
Public Class frmPleaseWait

#Region " Make a window drop a shadow"
    Public CS_DROPSHADOW As Integer = &H20000
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle + CS_DROPSHADOW
            Return cp
        End Get
    End Property
#End Region

End Class
