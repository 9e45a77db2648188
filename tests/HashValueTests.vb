''' <summary>
''' 以程序的方式调用 HashValue.Main，并检查控制台输出。
''' </summary>
Public Class HashValueTests
    ''' <summary>
    ''' Swaps Console.Out for a StringWriter to capture what Main prints, and restores it in Finally
    ''' so that an exception from Main does not leave later tests writing into this writer.
    ''' </summary>
    Private Shared Function Run(ParamArray cmdArgs() As String) As String
        Dim Saved As TextWriter = Console.Out
        Dim Output As New StringWriter()
        Console.SetOut(Output)
        Try
            HashValue.Main(cmdArgs)
        Finally
            Console.SetOut(Saved)
        End Try
        Return Output.ToString()
    End Function

    Private Shared Sub AssertLines(Output As String, Length As Integer, Count As Integer)
        ' Matches exactly Count lines of Length uppercase letters or digits, each ending in
        ' NewLine. \z rejects trailing text, so a Count of 0 requires empty output.
        Assert.Matches("^([A-Z0-9]{" & Length & "}" & Environment.NewLine & "){" & Count & "}\z", Output)
    End Sub

    <Fact>
    Sub NoArgumentsPrintsOneLineOf16()
        AssertLines(Run(), 16, 1)
    End Sub

    <Fact>
    Sub QuestionMarkPrintsHelp()
        Assert.Contains(vbTab & "HashValue" & vbTab & "[Length]" & vbTab & "[Time]", Run("/?"))
    End Sub

    <Fact>
    Sub LengthAndTimeSetLineLengthAndCount()
        AssertLines(Run("32", "2"), 32, 2)
    End Sub

    <Theory>
    <InlineData("abc 3", 16, 3)>
    <InlineData("8", 8, 1)>
    <InlineData("8 x", 8, 1)>
    <InlineData("0 2", 0, 2)>
    <InlineData("5 0", 5, 0)>
    Sub FallbacksForNonNumericAndZeroValues(cmdLine As String, Length As Integer, Count As Integer)
        ' Splitting on single spaces, "8 x" becomes {"8", "x"}.
        AssertLines(Run(cmdLine.Split(" "c)), Length, Count)
    End Sub
End Class
