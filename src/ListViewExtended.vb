''' <summary>
''' The list view type of both lists on FrmMain. MdlColor colours it in its own branch.
''' </summary>
Public Class ListViewExtended
    Inherits ListView

End Class
