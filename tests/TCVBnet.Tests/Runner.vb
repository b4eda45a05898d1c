Imports System.Reflection

''' <summary>Runs every Public Sub named Test* of this assembly's modules, each in a new empty working folder.</summary>
Module Runner
    Function Main() As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        Dim home As String = Directory.GetCurrentDirectory()
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                If Not m.Name.StartsWith("Test") Then Continue For
                Dim dir As String = Path.Combine(Path.GetTempPath(), "tcic-test-" & Guid.NewGuid().ToString("N"))
                Directory.CreateDirectory(dir)
                Directory.SetCurrentDirectory(dir)
                Try
                    m.Invoke(Nothing, Nothing)
                    passed += 1
                    Console.WriteLine("PASS " & t.Name & "." & m.Name)
                Catch ex As TargetInvocationException
                    failed += 1
                    Console.WriteLine("FAIL " & t.Name & "." & m.Name & ": " & ex.InnerException.ToString())
                Finally
                    Directory.SetCurrentDirectory(home)
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function
End Module

''' <summary>Reaches the forms' private members, as the tests call the program's own methods.</summary>
Module Priv
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Any).GetValue(target)
    End Function

    Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    Sub AssertEqual(ByVal expected As Object, ByVal actual As Object, Optional ByVal what As String = "")
        If Not Object.Equals(expected, actual) Then Throw New Exception(what & " expected <" & CStr(expected) & "> but was <" & CStr(actual) & ">")
    End Sub

    Sub AssertTrue(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception(what)
    End Sub
End Module
