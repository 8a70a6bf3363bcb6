' Lanceur des processus enfants des tests : copié à côté de MultiDEC.Tests.dll, il la charge et
' appelle ProcessusEnfant.Main avec ses arguments (tests/MultiDEC.Tests/ProcessusEnfant.vb).
Module Enfant

    <STAThread>
    Sub Main(args As String())
        Dim tests = Reflection.Assembly.LoadFrom(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiDEC.Tests.dll"))
        tests.GetType("MultiDEC.Tests.ProcessusEnfant").GetMethod("Main").Invoke(Nothing, New Object() {args})
    End Sub

End Module
