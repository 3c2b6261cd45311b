'Every form of the program is built from its designer code, its resources and the print-preview stand-in.
Public Class FormsTests
    <Fact>
    Public Sub EveryFormConstructs()
        Dim forms As Type() = GetType(frmMain).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(Form))).ToArray()
        Assert.True(forms.Length >= 27)
        For Each t As Type In forms
            Dim f As Form = CType(Activator.CreateInstance(t), Form)
            f.Dispose()
        Next
    End Sub
End Class
