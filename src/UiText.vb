' The program's own texts and settings that are the same in both languages.
Friend Class UiText
    ''' <summary>
    ''' Both languages appear in these two texts because they are shown before any language has been
    ''' picked.
    ''' </summary>
    Public Const LanguagePrompt As String = "Idioma / Language: 1 = Español, 2 = English"
    Public Const InvalidLanguage As String = "Opción no válida / Invalid choice"
    ''' <summary>
    ''' These codes are what Resources.LanguageByIndex returns for the choices 1 and 2.
    ''' </summary>
    Public Const FirstLanguageCode As String = "es"
    Public Const SecondLanguageCode As String = "en"

    ''' <summary>
    ''' Each mode is typed twice, once as the answer and once as the confirmation, and the two must
    ''' match. In the tests, "1|2" leads to the mismatch message, while "2|2" selects mode 2.
    ''' DefaultLimitAnswer is the same value as mode 1.
    ''' </summary>
    Public Const ModeAnswerA As String = "1"
    Public Const ModeConfirmA As String = "1"
    Public Const ModeAnswerB As String = "2"
    Public Const ModeConfirmB As String = "2"
    Public Const DefaultLimitAnswer As String = ModeAnswerA

    ''' <summary>
    ''' There are three step logs, and the LogFileToClear names point to the same three files. These
    ''' are the logs the tests see emptied before each new number, while the result, limit and
    ''' palindrome logs keep growing.
    ''' </summary>
    Public Const StepLogFile1 As String = "pasos.txt"
    Public Const StepLogFile2 As String = "pasos_tabla.txt"
    Public Const StepLogFile3 As String = "pasos_sumas.txt"
    Public Const LogFileToClear1 As String = StepLogFile1
    Public Const LogFileToClear2 As String = StepLogFile2
    Public Const LogFileToClear3 As String = StepLogFile3
    Public Const PalindromeLogFile As String = "palindromos.txt"
    Public Const ResultLogFile As String = "resultados.txt"
    Public Const LimitLogFile As String = "limites.txt"

    ''' <summary>
    ''' "N0" groups digits and drops decimals according to the current culture, so 4884 prints as
    ''' "4,884" under en-US.
    ''' </summary>
    Public Const NumberFormat As String = "N0"
    Public Const StepLineFormat As String = "{0}: {1} {2} {3}"
    Public Const PalindromeLineFormat As String = "{0}{1}{2}{3}"
    ''' <summary>
    ''' In .NET custom formats, "/" and ":" are the culture's date and time separators, not literal
    ''' characters.
    ''' </summary>
    Public Const StartDateFormat As String = "dd/MM/yyyy"
    Public Const StartTimeFormat As String = "HH:mm:ss.fff"
    Public Const EndDateFormat As String = StartDateFormat
    Public Const EndTimeFormat As String = StartTimeFormat
    ''' <summary>
    ''' The colons and dot are escaped because TimeSpan formats need literals escaped. Here "hh" is
    ''' only the hours part (00 to 23), so 1.5 seconds gives 00:00:01.500.
    ''' </summary>
    Public Const DurationFormat As String = "hh\:mm\:ss\.fff"

    Public Const StartSuffix As String = "."
    Public Const DurationSuffix As String = " (hh:mm:ss.fff)"
    Public Const PalindromeLabel As String = ": "
    Public Const PalindromeNote As String = "."
    Public Const PalindromeLogLabel As String = PalindromeLabel
    Public Const StepLabel As String = "#"
    Public Const ReversedLabel As String = "+ "
    Public Const SumLabel As String = "= "
    Public Const StepPrefix As String = StepLabel
    Public Const ReversedPrefix As String = ReversedLabel
    Public Const SumPrefix As String = SumLabel
    ''' <summary>
    ''' A tab separates the fields of a step line. The tests find the sum and its reversal joined by
    ''' StepSeparator2, as in "1,353&lt;tab&gt;3,531".
    ''' </summary>
    Public Const StepSeparator1 As String = vbTab
    Public Const StepSeparator2 As String = vbTab
    Public Const StepSeparator3 As String = vbTab
    Public Const StepSeparator4 As String = ": "
    Public Const ResultPrefix As String = "* "
    Public Const ResultSeparator1 As String = ": "
    Public Const ResultSeparator2 As String = " ("
    Public Const ResultSeparator3 As String = ") <- "
    Public Const ResultSeparator4 As String = ", "
    Public Const LimitSeparator1 As String = ": "
    Public Const LimitSeparator2 As String = " -> "

    ''' <summary>
    ''' These footer lines are built at compile time from the log file names, so renaming a log
    ''' constant updates the footer as well.
    ''' </summary>
    Public Const FooterLine1 As String = StepLogFile1 & ", " & StepLogFile2 & ", " & StepLogFile3
    Public Const FooterLine2 As String = ResultLogFile & ", " & LimitLogFile & ", " & PalindromeLogFile
    Public Const FooterLine3 As String = "..."

    Public Const RecentHeightText As String = "Recent"
    Public Const RecentDepthText As String = "Depth"
    Public Const MonthOffsetText As String = "+2"
    Public Const MonthFactorText As String = "*03"
    Public Const NumericHeightText As String = "Height"
    Public Const NumericDepthText As String = "Depth"
End Class
