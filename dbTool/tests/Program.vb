Imports System.Reflection

''' <summary>
''' Runs the NUnit tests of this assembly on one thread, the thread that shows the program's
''' forms, and ends with the line "N passed, N failed". Fixtures run by their Order attribute,
''' tests in the order they are written; SetUp and TearDown run around each test. Names given on
''' the command line run only those fixtures.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim intPassed, intFailed As Integer
        Dim fixtures = From t In GetType(Program).Assembly.GetTypes()
                       Where t.GetMethods().Any(Function(m) m.IsDefined(GetType(TestAttribute), False))
                       Order By If(t.GetCustomAttribute(Of OrderAttribute)() Is Nothing, 99, t.GetCustomAttribute(Of OrderAttribute)().Order), t.Name

        TestSupport.MakeWorkingFolder()
        For Each fixture As Type In fixtures
            If args.Length > 0 AndAlso Not args.Contains(fixture.Name) Then Continue For
            Dim instance As Object = Activator.CreateInstance(fixture)
            Dim methods = fixture.GetMethods().OrderBy(Function(m) m.MetadataToken).ToList()
            For Each test In methods.Where(Function(m) m.IsDefined(GetType(TestAttribute), False))
                Dim strFailure As String = Nothing
                Internal.TestExecutionContext.CurrentContext.CurrentResult.AssertionResults.Clear()
                Try
                    Invoke(instance, methods, GetType(SetUpAttribute))
                    test.Invoke(instance, Nothing)
                Catch ex As TargetInvocationException
                    strFailure = ex.InnerException.ToString()
                End Try
                Try
                    Invoke(instance, methods, GetType(TearDownAttribute))
                Catch ex As TargetInvocationException
                    If strFailure Is Nothing Then strFailure = ex.InnerException.ToString()
                End Try
                If strFailure Is Nothing Then
                    intPassed += 1
                    Console.WriteLine("PASS " & fixture.Name & "." & test.Name)
                Else
                    intFailed += 1
                    Console.WriteLine("FAIL " & fixture.Name & "." & test.Name & ": " & strFailure)
                End If
            Next
        Next
        Console.WriteLine(intPassed & " passed, " & intFailed & " failed")
        Environment.Exit(If(intFailed = 0, 0, 1))
        Return 0
    End Function

    Private Sub Invoke(ByVal instance As Object, ByVal methods As List(Of MethodInfo), ByVal attribute As Type)
        For Each m In methods.Where(Function(x) x.IsDefined(attribute, False))
            m.Invoke(instance, Nothing)
        Next
    End Sub

End Module
