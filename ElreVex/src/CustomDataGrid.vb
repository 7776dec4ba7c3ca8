' Designer constructors: the parameterless one runs InitializeComponent, and the container
' overload chains to it, then registers the grid with that container.
Partial Public Class CustomDataGrid

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
