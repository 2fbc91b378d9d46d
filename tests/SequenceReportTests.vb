Imports System.Diagnostics
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' xUnit creates a new instance for each test and calls Dispose afterwards, so each test runs the
''' program in its own empty temporary folder where the logs start absent.
''' </summary>
Public Class SequenceReportTests
    Implements IDisposable
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly English() As String = Resources.SecondLanguageMessages

    ' Runs the built App.exe under mono in Folder, types the session into it and returns what it
    ' printed. The program has no exit: the end of input ends it at the start-number prompt, and a
    ' session that stops at another prompt is killed.
    Private Function Run(session As String) As String
        Dim info As New ProcessStartInfo("mono", """" & GetType(UiText).Assembly.Location & """") With {
            .WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardInput = True,
            .RedirectStandardOutput = True, .RedirectStandardError = True, .StandardOutputEncoding = Encoding.UTF8}
        Using app As Process = Process.Start(info)
            ' Both output streams are read asynchronously before any input is written, so a full
            ' pipe cannot stall the child process. Standard error is drained and ignored.
            Dim output = app.StandardOutput.ReadToEndAsync()
            app.StandardError.ReadToEndAsync()
            ' Each "|" is an Enter key. For example, "2|1|1|87|" means English, mode 1, confirm 1,
            ' start number 87, then an empty line.
            app.StandardInput.Write(session.Replace("|", vbLf))
            app.StandardInput.Close()
            If Not app.WaitForExit(3000) Then app.Kill()
            ' After a kill, this untimed wait lets the redirected output finish before
            ' output.Result is read.
            app.WaitForExit()
            ' Carriage returns are removed so that expected texts can use vbLf alone.
            Return output.Result.Replace(vbCr, "")
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Function Log(name As String) As String()
        ' A log the program never created reads as no lines, so Assert.Empty holds for it.
        Return If(File.Exists(Path.Combine(Folder, name)), File.ReadAllLines(Path.Combine(Folder, name)), New String() {})
    End Function

    Private Function Formatted(value As Long) As String
        ' This uses the program's own number format, so expected numbers match its digit grouping
        ' under any culture.
        Return value.ToString(UiText.NumberFormat)
    End Function

    <Fact>
    Public Sub ReportsThePalindromeOf87AndWritesTheLogs()
        ' The run for 87 is 87+78=165, 165+561=726, 726+627=1353 and 1353+3531=4884. That is four
        ' additions, so each step log has four lines, and the last table line holds 1,353 and
        ' 3,531.
        Dim output = Run("2|1|1|87|")
        Assert.Contains(English(5) & vbLf & "100" & vbLf, output)
        Assert.Contains(Formatted(4884), output)
        Assert.Contains(English(11) & "4" & English(12), output)
        For Each stepLog In {UiText.StepLogFile1, UiText.StepLogFile2, UiText.StepLogFile3}
            Assert.Equal(4, Log(stepLog).Length)
        Next
        Assert.Contains(Formatted(1353) & UiText.StepSeparator2 & Formatted(3531), Log(UiText.StepLogFile2)(3))
        Assert.Contains(Formatted(4884), Assert.Single(Log(UiText.ResultLogFile)))
    End Sub

    <Fact>
    Public Sub LanguageNumberPicksTheMessagesAndAnyOtherAsksAgain()
        ' "x", an empty line and "3" are all refused at the language prompt before "1" selects
        ' Spanish.
        Dim spanish = Run("x||3|1|1|1|")
        Assert.Contains(UiText.InvalidLanguage, spanish)
        Assert.Contains(Resources.FirstLanguageMessages(1), spanish)
        Assert.DoesNotContain(English(1), spanish)
        Assert.Contains(English(1), Run("2|1|1|"))
    End Sub

    <Fact>
    Public Sub ModeReadsTheTypedLimitAndAsksAgainOnAMismatch()
        ' The mode answer 1 with confirmation 2 is refused, then 2 and 2 select mode 2. The start
        ' number 87 with a limit of 3 stops at iteration 3, leaving two lines in the first step
        ' log.
        Dim output = Run("2|1|2|2|2|87|3|")
        Assert.Contains(English(28), output)
        Assert.Contains(English(27), output)
        Assert.Contains(English(13) & "3", output)
        Assert.Equal(2, Log(UiText.StepLogFile1).Length)
    End Sub

    <Fact>
    Public Sub WrongEntriesAreAskedAgain()
        ' "12a" and "-12" are refused at the start-number prompt and "x" at the limit prompt. Then
        ' 87 with a limit of 10 reaches a palindrome.
        Dim output = Run("2|2|2|12a|-12|87|x|10|")
        Assert.Contains(English(20) & vbLf & English(4), output)
        Assert.Contains(English(20) & vbLf & English(5), output)
        Assert.Single(Log(UiText.ResultLogFile))
    End Sub

    <Fact>
    Public Sub LimitEndsTheRunWithoutAPalindrome()
        Dim output = Run("2|1|1|196|")
        Assert.Contains(English(13) & "100", output)
        Assert.Contains(English(17), output)
        Assert.Equal(99, Log(UiText.StepLogFile1).Length)
        Assert.Single(Log(UiText.LimitLogFile))
        Assert.Empty(Log(UiText.ResultLogFile))

        ' This second run uses the same folder, so the limit log gains a second line. The step
        ' logs hold only this run's nine lines, for 89 with a limit of 10.
        Run("2|2|2|89|10|")
        Assert.Equal(9, Log(UiText.StepLogFile3).Length)
        Assert.Contains(English(13) & "10", Log(UiText.LimitLogFile)(1))
        Assert.Empty(Log(UiText.ResultLogFile))
    End Sub

    <Fact>
    Public Sub NumberThatIsAlreadyAPalindromeTakesNoSteps()
        Dim output = Run("2|1|1|121|")
        Assert.Contains(String.Format(UiText.PalindromeLineFormat, English(7) & UiText.PalindromeLabel, Formatted(121), English(8), UiText.PalindromeNote), output)
        Assert.Single(Log(UiText.PalindromeLogFile))
        Assert.Empty(Log(UiText.StepLogFile1))
    End Sub

    <Fact>
    Public Sub NextNumberKeepsLanguageAndModeAndClearsOnlyTheStepLogs()
        ' The limit label appears four times, for 87, 121, 196 and 89, so mode 2 stays in force
        ' without being asked again. The step logs keep only the 24 additions for 89. The results
        ' hold 87 and 89, the limit log holds 196, and the palindrome log holds 121.
        Dim output = Run("2|2|2|87|10||121|5||196|10||89|100||")
        Assert.Equal(5, output.Split(New String() {English(5)}, StringSplitOptions.None).Length)
        For Each stepLog In {UiText.StepLogFile1, UiText.StepLogFile2, UiText.StepLogFile3}
            Assert.Equal(24, Log(stepLog).Length)
        Next
        Assert.Equal(2, Log(UiText.ResultLogFile).Length)
        Assert.Single(Log(UiText.LimitLogFile))
        Assert.Single(Log(UiText.PalindromeLogFile))
    End Sub
End Class
