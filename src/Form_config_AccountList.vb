''' <summary>
''' A settings form whose behavior comes entirely from ValroVio.設定_Basis.
''' </summary>
Public Class アカウント設定_一覧
    Inherits ValroVio.設定_Basis

End Class
