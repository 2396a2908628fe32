''' <summary>
''' The grid of the destination list (PingParamList) and of the result log (PingResultLog).
''' Their callers use nothing beyond DataGridView itself.
''' </summary>
Public Class DataGridViewBeldelor
    Inherits System.Windows.Forms.DataGridView

End Class
