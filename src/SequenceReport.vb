' Runs a console reverse-and-add search. The user picks a language and a mode, types a starting
' whole number and a step limit, and the program keeps adding the number to its digit reversal
' until the sum reads the same both ways or the limit is reached. All of the flow lives in Main.
' Every visible string comes from the shared Messages array chosen at startup or from UiText
' constants. Each step is appended to three log files, and the outcome goes to a result log. The
' nested RecentItemsHelper holds small record structures and a tree-node sort that Main does not
' call.
Imports System.IO
Imports System.Numerics
Imports System.Windows.Forms

Friend Class SequenceReport
    ''' <summary>
    ''' Filled once from the language choice and read only by position, so each language's array
    ''' must keep the same order for every index that Main uses.
    ''' </summary>
    Private Shared Messages() As String
    ''' <summary>
    ''' The starting number exactly as typed; its character count becomes the original digit count
    ''' in the reports.
    ''' </summary>
    Private Shared StartText As String
    ''' <summary>
    ''' Step limit read per pass; the loop performs at most MaxIterations minus one additions
    ''' because Iteracion_ starts at 1.
    ''' </summary>
    Private Shared MaxIterations As Long

    Public Shared Sub Main(args As String())
        Console.BackgroundColor = ConsoleColor.Black
        ' Sizes the window and buffer to almost the largest the screen allows, so the
        ' right-aligned report columns have room.
        Console.SetWindowPosition(0, 0)
        Console.WindowWidth = Console.LargestWindowWidth - 2
        Console.WindowHeight = Console.LargestWindowHeight - 2
        Console.BufferWidth = Console.LargestWindowWidth - 2
        Console.BufferHeight = 20000
        ' One column narrower than the buffer, so a line padded to this width does not wrap onto
        ' the next row.
        Dim Ancho_ As Integer = Console.LargestWindowWidth - 3

        Dim Idioma_ As String
        Do
            Console.ForegroundColor = ConsoleColor.White
            Console.WriteLine(UiText.LanguagePrompt)
            Console.ForegroundColor = ConsoleColor.Green
            ' The typed number selects the language. The prompt repeats until it maps to one of
            ' the two known codes; text that is no number counts as 0.
            Dim Indice_ As Integer
            Integer.TryParse(Console.ReadLine(), Indice_)
            Idioma_ = Resources.LanguageByIndex(Indice_)
            If Idioma_ = UiText.FirstLanguageCode Then
                Messages = Resources.FirstLanguageMessages
                Exit Do
            End If
            If Idioma_ = UiText.SecondLanguageCode Then
                Messages = Resources.SecondLanguageMessages
                Exit Do
            End If
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(UiText.InvalidLanguage)
        Loop

        Console.ForegroundColor = ConsoleColor.Red
        Console.Title = Messages(0)
        Console.ForegroundColor = ConsoleColor.White
        Console.WriteLine(Messages(1))

        Dim Respuesta_ As String
        ' Both the answer and its confirmation must form one of the two accepted pairs, or the
        ' pair is asked again. Respuesta_ is kept because it later decides whether the step limit
        ' is fixed or typed.
        Do
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(Messages(24))
            Console.ForegroundColor = ConsoleColor.Green
            Respuesta_ = Console.ReadLine()

            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(Messages(25))
            Console.ForegroundColor = ConsoleColor.Green
            Dim Confirmacion_ As String = Console.ReadLine()
            Console.ForegroundColor = ConsoleColor.Red
            If Respuesta_ = UiText.ModeAnswerA AndAlso Confirmacion_ = UiText.ModeConfirmA Then
                Console.WriteLine(Messages(26))
                Exit Do
            End If
            If Respuesta_ = UiText.ModeAnswerB AndAlso Confirmacion_ = UiText.ModeConfirmB Then
                Console.WriteLine(Messages(27))
                Exit Do
            End If
            Console.WriteLine(Messages(28))
        Loop

        'seguimos con la ejecucion del algortimo

        Do
            ' Each pass of this endless outer loop handles one starting number from input through
            ' the report, then waits for Enter and starts over.
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(Messages(2))
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine(Messages(3))
            Do
                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine(Messages(4))
                Console.ForegroundColor = ConsoleColor.Green

                Try
                    StartText = Console.ReadLine()
                    ' The parsed values are discarded; these two calls only validate the input.
                    ' Parsing the reversed text rejects a sign, because with default number styles
                    ' a trailing sign such as "21-" from "-12" throws FormatException.
                    BigInteger.Parse(StartText)
                    BigInteger.Parse(New String(StartText.Reverse().ToArray()))
                Catch ex As FormatException
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(Messages(20))
                    Continue Do
                End Try
                Exit Do
            Loop
            Do
                Console.ForegroundColor = ConsoleColor.Red
                Console.WriteLine(Messages(5))
                Console.ForegroundColor = ConsoleColor.Green
                Try
                    ' In the fixed-limit mode no input is read; the limit is set to 100 and echoed
                    ' so the screen looks the same as when it is typed.
                    If Respuesta_ = UiText.DefaultLimitAnswer Then
                        MaxIterations = 100L
                        Console.WriteLine(MaxIterations)
                    Else
                        ' A non-numeric value or one outside Int64 is asked for again. A limit of
                        ' 1 or less leaves the search loop with no passes.
                        MaxIterations = Convert.ToInt64(Console.ReadLine())
                    End If

                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(Messages(20))
                    Continue Do
                End Try
                Exit Do
            Loop

            Console.ForegroundColor = ConsoleColor.Red
            Dim FechaInicial_ As DateTime = DateTime.Now
            ' Messages(21) is placed between the date pattern and the time pattern inside a single
            ' format string.
            Console.WriteLine(Messages(6) & FechaInicial_.ToString(UiText.StartDateFormat & Messages(21) & UiText.StartTimeFormat) & UiText.StartSuffix)

            Dim Digitos_ As Integer = StartText.Length
            Console.ForegroundColor = ConsoleColor.Green
            Dim Invertido_ As String = New String(StartText.Reverse().ToArray())
            ' Original_ keeps the start value for the reports, while Actual_ changes on every
            ' step.
            Dim Original_ As BigInteger = BigInteger.Parse(StartText)
            Dim Actual_ As BigInteger = BigInteger.Parse(StartText)
            Dim Reverso_ As BigInteger = BigInteger.Parse(Invertido_)
            Dim Iteracion_ As BigInteger = 1
            ' Clears the step logs before the run, because the writers below append and would
            ' otherwise mix runs. File.Delete does nothing when the file is absent.
            File.Delete(UiText.LogFileToClear1)
            File.Delete(UiText.LogFileToClear2)
            File.Delete(UiText.LogFileToClear3)
            Dim Formato_ As String = UiText.NumberFormat
            Dim FechaFinal_ As DateTime
            Dim Duracion_ As TimeSpan

            ' A start value that is already a palindrome needs no additions and is logged
            ' separately. For example, 121 reversed is 121.
            If Actual_ = Reverso_ Then
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine(UiText.PalindromeLineFormat, New Object() {Messages(7) & UiText.PalindromeLabel, Actual_.ToString(Formato_), Messages(8), UiText.PalindromeNote})
                Using mytextlogfile As StreamWriter = New StreamWriter(UiText.PalindromeLogFile, True)
                    mytextlogfile.WriteLine(Messages(7) & UiText.PalindromeLogLabel & Actual_.ToString(Formato_) & Messages(8))
                End Using
            Else
                Console.ForegroundColor = ConsoleColor.Green
                Dim LongitudFinal_ As Integer

                ' Worked case for 57: the first pass logs 57 + 75 = 132, the second logs 132 + 231
                ' = 363, and then Actual_ equals Reverso_ with Iteracion_ at 3.
                Do While Actual_ <> Reverso_ AndAlso Iteracion_ < MaxIterations
                    Dim Paso_, Valor_, ReversoTexto_ As String
                    ' Each writer is opened and closed within the step, so a line is complete on
                    ' disk before the next step begins.
                    Using pasoLog As StreamWriter = New StreamWriter(UiText.StepLogFile1, True)
                        pasoLog.WriteLine(UiText.StepLineFormat, New Object() {String.Concat(UiText.StepLabel, Iteracion_), Actual_.ToString(Formato_), UiText.ReversedLabel & Reverso_.ToString(Formato_), UiText.SumLabel & (Actual_ + Reverso_).ToString(Formato_)})
                    End Using
                    Using sumaLog As StreamWriter = New StreamWriter(UiText.StepLogFile2, True)
                        sumaLog.WriteLine(String.Concat(New Object() {Iteracion_, UiText.StepSeparator1, Actual_.ToString(Formato_), UiText.StepSeparator2, Reverso_.ToString(Formato_), UiText.StepSeparator3, (Actual_ + Reverso_).ToString(Formato_)}))
                    End Using
                    Using resultadoLog As StreamWriter = New StreamWriter(UiText.StepLogFile3, True)
                        resultadoLog.WriteLine(String.Concat(Iteracion_, UiText.StepSeparator4, (Actual_ + Reverso_).ToString(Formato_)))
                    End Using
                    Paso_ = String.Concat(UiText.StepPrefix, Iteracion_)
                    Valor_ = Actual_.ToString(Formato_)
                    ReversoTexto_ = UiText.ReversedPrefix & Reverso_.ToString(Formato_)
                    Dim Suma_ As String = UiText.SumPrefix & (Actual_ + Reverso_).ToString(Formato_)
                    Console.WriteLine()
                    Console.WriteLine(Paso_.PadLeft(Ancho_))
                    Console.WriteLine(Valor_.PadLeft(Ancho_))
                    Console.WriteLine(ReversoTexto_.PadLeft(Ancho_))
                    Console.WriteLine(Suma_.PadLeft(Ancho_))

                    ' The sum becomes the new current value, and its reversal is recomputed from
                    ' the decimal text. Leading zeros vanish on parse, so 120 reverses to 21.
                    Actual_ += Reverso_
                    Reverso_ = BigInteger.Parse(New String(Actual_.ToString().Reverse().ToArray()))
                    Iteracion_ += 1
                Loop

                ' Digit count of the final value, reported beside the original digit count
                ' Digitos_.
                LongitudFinal_ = Actual_.ToString().Length
                Console.ForegroundColor = ConsoleColor.Green
                ' A palindrome reached on the step that brings Iteracion_ up to MaxIterations is
                ' still reported as a palindrome.
                If Actual_ = Reverso_ Then
                    Dim PalindromoAlcanzado_ As String = Messages(7)
                    Dim Palindromo_ As String = Actual_.ToString(Formato_)
                    Dim Resultado_ As String = String.Concat(New Object() {Messages(9), LongitudFinal_, Messages(10), Digitos_, Messages(29)})
                    Dim NumeroOriginal_ As String = Original_.ToString(Formato_)
                    ' Iteracion_ is one past the additions made, so subtracting 1 gives the sum
                    ' count; for 57 this is 2.
                    Dim Sumas_ As String = String.Concat(Messages(11), Iteracion_ - 1, Messages(12))

                    'Impresion de columnas con el modulo de Console
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine()
                    Console.WriteLine(PalindromoAlcanzado_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine(Palindromo_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(Resultado_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine(NumeroOriginal_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(Sumas_.PadLeft(Ancho_))
                    Using mytextlogfile As StreamWriter = New StreamWriter(UiText.ResultLogFile, True)
                        mytextlogfile.WriteLine(String.Concat(New Object() {UiText.ResultPrefix, Messages(7), UiText.ResultSeparator1, Actual_.ToString(Formato_), UiText.ResultSeparator2, Messages(9), LongitudFinal_, Messages(10), Digitos_, Messages(29), UiText.ResultSeparator3, Original_.ToString(Formato_), UiText.ResultSeparator4, Messages(11), Iteracion_ - 1, Messages(12)}))
                    End Using
                Else
                    ' Here the loop stopped on the limit, so Iteracion_ equals MaxIterations.
                    Dim LimiteAlcanzado_ As String = String.Concat(New Object() {Messages(13), Iteracion_, Messages(14), Digitos_, Messages(16)})
                    Dim NumeroOriginal_ As String = Original_.ToString(Formato_)
                    Dim LongitudTexto_ As String = String.Concat(Messages(15), LongitudFinal_, Messages(16))
                    Dim UltimoValor_ As String = Actual_.ToString(Formato_)
                    Dim SinPalindromo_ As String = Messages(17)
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine()
                    Console.WriteLine(LimiteAlcanzado_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine(NumeroOriginal_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(LongitudTexto_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Green
                    Console.WriteLine(UltimoValor_.PadLeft(Ancho_))
                    Console.ForegroundColor = ConsoleColor.Red
                    Console.WriteLine(SinPalindromo_.PadLeft(Ancho_))
                    Using mytextlogfile As StreamWriter = New StreamWriter(UiText.LimitLogFile, True)
                        mytextlogfile.WriteLine(LimiteAlcanzado_ & UiText.LimitSeparator1 & NumeroOriginal_ & LongitudTexto_ & UiText.LimitSeparator2 & UltimoValor_ & SinPalindromo_)
                    End Using
                End If
            End If
            FechaFinal_ = DateTime.Now
            ' Measures wall-clock time from the start stamp, which includes console output and log
            ' writes.
            Duracion_ = FechaFinal_ - FechaInicial_
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(Messages(18) & FechaFinal_.ToString(UiText.EndDateFormat & Messages(21) & UiText.EndTimeFormat))
            Console.WriteLine(Messages(30) & Duracion_.ToString(UiText.DurationFormat) & UiText.DurationSuffix)
            Console.WriteLine(Messages(22) & UiText.FooterLine1)
            Console.ForegroundColor = ConsoleColor.Green
            Console.WriteLine(Messages(23) & UiText.FooterLine2)
            Console.ForegroundColor = ConsoleColor.Red
            Console.WriteLine(Messages(19) & UiText.FooterLine3)
            ' Pauses until Enter before the outer loop asks for a new number.
            Console.ReadLine()
        Loop
    End Sub

    Private Class RecentItemsHelper
        ''' <summary>
        ''' Builds a text record holding the path of the current user's Recent folder. Height and
        ''' Depth are set to the character lengths of two UiText strings rather than to parsed
        ''' values.
        ''' </summary>
        Private Function GetRecentFolderRecord(name As String) As TextRecord
            Dim record As TextRecord
            record = New TextRecord(name)
            record.Text = Environment.GetFolderPath(Environment.SpecialFolder.Recent)
            record.Enabled = True
            record.Height = Len(UiText.RecentHeightText)
            record.Depth = Len(UiText.RecentDepthText)
            record.Visible = True
            Return record
        End Function

        Private Function GetMonthRecord(name As String) As NumericRecord
            Dim record As NumericRecord
            ' Days in the current month plus the offset text's length, multiplied by the factor
            ' text's length. For a 30-day month, an offset text of 2 characters and a factor text
            ' of 3 give (30 + 2) * 3 = 96.
            record.Width = (DateTime.DaysInMonth(Year(Now), Month(Now)) + Len(UiText.MonthOffsetText)) * Len(UiText.MonthFactorText)
            Environment.GetFolderPath(Environment.SpecialFolder.Recent)
            record.Enabled = True
            record.Height = Len(UiText.NumericHeightText)
            record.Depth = Len(UiText.NumericDepthText)
            record.Visible = True
            Return record
        End Function

        Private Structure NumericRecord
            Public Width As Integer
            Public Enabled As Boolean
            Public Height As Integer
            Public Depth As Integer
            Public Visible As Boolean

            ''' <summary>
            ''' Only Width is set; the other fields keep their default values of zero and False.
            ''' </summary>
            Public Sub New(String1 As Integer)
                Width = String1
            End Sub

            ''' <summary>
            ''' Changes Width on the instance it is called on, then returns a new TextRecord whose
            ''' Text is that value in decimal, with every other field defaulted.
            ''' </summary>
            Public Function FromInt(String1 As Integer) As TextRecord
                Width = String1
                Dim result As TextRecord
                result = New TextRecord(CStr(Width))
                Return result
            End Function

            Private Sub ApplyLength(first As Integer, second As Integer)
                ' Len of an Integer gives its storage size of 4, so Width becomes 4 plus second.
                ' Str adds a leading space for non-negative values, which CInt accepts; second = 5
                ' gives " 9" and then 9.
                Width = CInt(Str(Len(first) + second))
                Dim record As TextRecord = FromInt(CInt(SystemInformation.UserName))
            End Sub
        End Structure

        Public Structure TextRecord
            Public Text As String
            Public Enabled As Boolean
            Public Height As Integer
            Public Depth As Integer
            Public Visible As Boolean

            Public Sub New(String1 As String)
                Text = String1
            End Sub

            ''' <summary>
            ''' Overwrites this record's Text and returns a separate record carrying only that text.
            ''' </summary>
            Public Function FromInt(String1 As Integer) As TextRecord
                Text = CStr(String1)
                Dim result As TextRecord
                result = New TextRecord(Text)
                Return result
            End Function

            Private Sub ApplyLength(first As Integer, second As Integer)
                ' Text is 4 plus second formatted by Str, so second = 5 stores " 9" with its
                ' leading space.
                Text = Str(Len(first) + second)
                Dim record As TextRecord = FromInt(CInt(SystemInformation.UserName))
            End Sub

            ''' <summary>
            ''' Reorders only the top-level nodes of ctree by their text. Clones of the nodes are
            ''' parked in a temporary tree, the texts are sorted, the originals are removed, and
            ''' clones are added back in sorted order. TreeNode.Clone copies child nodes, so
            ''' subtrees move with their parent. Any exception is caught and dropped.
            ''' </summary>
            Public Sub SortTreeNodes(ctree As TreeView, so As SortOrder)
                Dim i, j As Integer
                Dim tvTemp As TreeView
                Dim nodeTexts() As String
                Try
                    tvTemp = New TreeView()
                    ' GetNodeCount(False) counts top-level nodes only; an empty tree gives a
                    ' zero-length array, so every loop below is skipped.
                    nodeTexts = New String(ctree.GetNodeCount(False) - 1) {}
                    i = 0
                    j = 0
                    For i = 0 To nodeTexts.Length - 1
                        nodeTexts(i) = ctree.Nodes(i).Text
                        tvTemp.Nodes.Add(ctree.Nodes(i).Clone())
                    Next
                    If so = SortOrder.Ascending Then
                        Array.Sort(nodeTexts)
                    Else
                        ' Descending order is the ascending sort reversed, so equal texts keep the
                        ' same grouping in both directions.
                        Array.Sort(nodeTexts)
                        Array.Reverse(nodeTexts)
                    End If
                    ' Removes from the last index down, so the indexes of the nodes still waiting
                    ' are not shifted.
                    For i = ctree.GetNodeCount(False) - 1 To 0 Step -1
                        ctree.Nodes(i).Remove()
                    Next
                    For j = 0 To nodeTexts.Length - 1
                        ' The upper bound is read again for each text, because matched nodes are
                        ' removed from tvTemp. For nodes "b", "a", "b" in ascending order, "a" is
                        ' added first, then each "b" takes a different saved node.
                        For i = 0 To tvTemp.GetNodeCount(False) - 1
                            ' A saved node is taken out once it is added, so equal texts add each
                            ' node once.
                            If nodeTexts(j) = tvTemp.Nodes(i).Text Then
                                ctree.Nodes.Add(tvTemp.Nodes(i).Clone())
                                tvTemp.Nodes(i).Remove()
                                Exit For
                            End If
                        Next
                    Next
                Catch ex As Exception
                End Try
            End Sub
        End Structure

        Friend Structure DataRecord
            Public Table As DataTable
            Public Enabled As Boolean
            Public Height As Integer
            Public Depth As Integer
            Public Visible As Boolean

            ''' <summary>
            ''' The argument is not stored, so every field stays at its default value.
            ''' </summary>
            Public Sub New(String1 As String)
            End Sub
        End Structure

        Private Structure DoubleRecord
            Public Number As Double
            Public Enabled As Boolean
            Public Height As Integer
            Public Depth As Integer
            Public Visible As Boolean

            ''' <summary>
            ''' Only Number is set; the flags and sizes keep their default values.
            ''' </summary>
            Public Sub New(String1 As Double)
                Number = String1
            End Sub
        End Structure
    End Class
End Class
