Imports System.Reflection

''' <summary>
''' Runs every [Test] of this assembly in order on one STA thread, the thread on which the
''' program's forms are made, and prints "N passed, N failed" as its last line.
''' </summary>
Module Runner
    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        If args.Length = 2 AndAlso args(0) = "--child" Then
            ' A part of a test that the program ends by itself (End), run in a process of its own.
            Dim part As MethodInfo = GetType(Runner).Assembly.GetTypes().Select(Function(x) x.GetMethod(args(1))).First(Function(x) x IsNot Nothing)
            part.Invoke(Nothing, Nothing)
            Console.WriteLine("still running")
            Return 3
        End If
        For Each t As Type In GetType(Runner).Assembly.GetTypes().Where(Function(x) x.GetCustomAttributes(GetType(TestFixtureAttribute), False).Length > 0).OrderBy(Function(x) x.Name)
            For Each m As MethodInfo In t.GetMethods().Where(Function(x) x.GetCustomAttributes(GetType(TestAttribute), False).Length > 0).OrderBy(Function(x) x.MetadataToken)
                Dim name As String = t.Name & "." & m.Name
                If args.Length > 0 AndAlso Not args.Any(Function(a) name.Contains(a)) Then Continue For
                Dim fixture As Object = Activator.CreateInstance(t)
                Try
                    Using New NUnit.Framework.Internal.TestExecutionContext.IsolatedContext()
                    Try
                        Ui.Reset()
                        For Each s In t.GetMethods().Where(Function(x) x.GetCustomAttributes(GetType(SetUpAttribute), False).Length > 0).OrderBy(Function(x) x.DeclaringType Is t)
                            s.Invoke(fixture, Nothing)
                        Next
                        m.Invoke(fixture, Nothing)
                    Finally
                        For Each s In t.GetMethods().Where(Function(x) x.GetCustomAttributes(GetType(TearDownAttribute), False).Length > 0)
                            s.Invoke(fixture, Nothing)
                        Next
                    End Try
                    End Using
                    passed += 1
                    Console.WriteLine("PASS " & name)
                Catch ex As Exception
                    failed += 1
                    Dim inner As Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
                    Console.WriteLine("FAIL " & name & ": " & inner.Message)
                    Console.WriteLine(inner.StackTrace)
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Environment.Exit(If(failed = 0, 0, 1))
        Return 0
    End Function
End Module
