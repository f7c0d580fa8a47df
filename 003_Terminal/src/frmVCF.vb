''' <summary>
''' The window for the variable correction factor table. OberflaecheFuellen removes its menu item
''' for this product, so it has no content here.
''' </summary>
Public Class frmVCF
    Inherits System.Windows.Forms.Form

End Class
