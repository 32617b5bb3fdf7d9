' Stand-in for the CAD system that loads a program: opens the part file as the work part, calls
' the program's public shared Main, then asks it how it wants to be unloaded.
' Usage: Host.exe PROGRAM [PARTFILE]
Imports System.Reflection
Imports NXOpen

Module Host
    Sub Main(args() As String)
        If args.Length > 1 Then Session.GetSession.Parts.Work = Part.Open(args(1))
        Dim types = Assembly.LoadFrom(args(0)).GetTypes()
        CallShared(types, "Main")
        Dim optionValue = CallShared(types, "GetUnloadOption", "")
        Console.WriteLine("unload option: " & CType(optionValue, Session.LibraryUnloadOption).ToString)
    End Sub

    ' calls the first public shared method of that name in the program
    Private Function CallShared(types() As Type, name As String, ParamArray args() As Object) As Object
        Dim method = types.Select(Function(t) t.GetMethod(name, BindingFlags.Public Or BindingFlags.Static)).First(Function(m) m IsNot Nothing)
        Return method.Invoke(Nothing, args)
    End Function
End Module
