''' <summary>
''' Equipment screen of trade PLAN (evacuation plans): the common fields only.
''' </summary>
Public Class frm_MaterielPLAN

    Public Sub New()
        MyBase.New("PLAN")
        InitializeComponent()
    End Sub

End Class
