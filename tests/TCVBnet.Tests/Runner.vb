Imports System.Reflection

''' <summary>
''' Runs every Public Sub named Test* of this assembly's modules, each in its own process (the program keeps its
''' state in modules and shared fields) and its own new empty working folder.
''' </summary>
Module Runner
    ''' <summary>
    ''' With one argument ("Module.Method") this process runs that single test; with none it starts
    ''' one child process per test on the same assembly and returns 1 if any failed.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length = 1 Then Return RunOne(args(0))
        Dim passed As Integer = 0, failed As Integer = 0
        For Each t As Type In GetType(Runner).Assembly.GetTypes()
            ' Module members are Shared, so Static with DeclaredOnly picks up exactly the module's
            ' own Test subs.
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                If Not m.Name.StartsWith("Test") Then Continue For
                ' A folder of its own around the working folder, for the files kept beside it (..\LastPortConfig.txt).
                Dim dir As String = Path.Combine(Path.GetTempPath(), "tcic-test-" & Guid.NewGuid().ToString("N"), "work")
                Directory.CreateDirectory(dir)
                Dim psi As New ProcessStartInfo("mono", """" & GetType(Runner).Assembly.Location & """ " & t.Name & "." & m.Name) With {
                    .WorkingDirectory = dir, .UseShellExecute = False, .RedirectStandardOutput = True}
                Using p As Process = Process.Start(psi)
                    ' The output is read to its end before waiting, so a child that writes much
                    ' output does not stall on a full pipe.
                    Dim output As String = p.StandardOutput.ReadToEnd()
                    If Not p.WaitForExit(180000) Then p.Kill()
                    Console.Write(output)
                    ' A child that exits with 0 but never printed "PASS " still counts as failed.
                    If p.ExitCode = 0 AndAlso output.Contains("PASS ") Then passed += 1 Else failed += 1
                End Using
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    Private Function RunOne(ByVal name As String) As Integer
        Dim parts As String() = name.Split("."c)
        ' The name is split at its dot into module name and method name; the first type with that
        ' name is used.
        Dim m As MethodInfo = GetType(Runner).Assembly.GetTypes().First(Function(t) t.Name = parts(0)).GetMethod(parts(1))
        Try
            m.Invoke(Nothing, Nothing)
            Console.WriteLine("PASS " & name)
            Return 0
        Catch ex As TargetInvocationException
            Console.WriteLine("FAIL " & name & ": " & ex.InnerException.ToString())
            Return 1
        Finally
            ' The helpers are stopped whether the test passed or failed.
            StopHelpers()
        End Try
    End Function
End Module

''' <summary>Reaches the forms' private members, as the tests call the program's own methods.</summary>
Module Priv
    ''' <summary>
    ''' Public and non-public, instance and static, so private form members and module fields are
    ''' reached alike.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' The method is looked up by name only; a Sub returns Nothing.
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    Function GetField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, Any).GetValue(target)
    End Function

    Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    Sub AssertEqual(ByVal expected As Object, ByVal actual As Object, Optional ByVal what As String = "")
        ' Object.Equals needs the same type as well as the same value, so Integer 2 differs from
        ' "2"; tests convert with CDbl or compare strings for that reason.
        If Not Object.Equals(expected, actual) Then Throw New Exception(what & " expected <" & CStr(expected) & "> but was <" & CStr(actual) & ">")
    End Sub

    Sub AssertTrue(ByVal condition As Boolean, ByVal what As String)
        If Not condition Then Throw New Exception(what)
    End Sub
End Module
