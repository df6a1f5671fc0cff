<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Answers modal dialogs from the test: a timer on the UI thread acts on the open form.</summary>
Public Module Dialogs
    ''' <summary>Runs act once on the first shown form whose type is named typeName.</summary>
    Public Sub WhenShown(typeName As String, act As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = typeName)
                                   If form Is Nothing Then Return
                                   timer.Stop()
                                   timer.Dispose()
                                   act(form)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>A field or property of the library's forms, such as a Designer control.</summary>
    Public Function Field(Of T)(owner As Object, name As String) As T
        Const flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        Dim info = owner.GetType().GetField(name, flags)
        Return CType(If(info IsNot Nothing, info.GetValue(owner), owner.GetType().GetProperty(name, flags).GetValue(owner)), T)
    End Function
End Module
