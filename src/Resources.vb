' The program's messages in its two languages, picked by the number typed at the language prompt.
Friend Class Resources

    ''' <summary>
    ''' Index 1 gives UiText.FirstLanguageCode ("es") and 2 gives UiText.SecondLanguageCode ("en"),
    ''' matching the "1 = Español, 2 = English" choice in UiText.LanguagePrompt.
    ''' </summary>
    Public Shared Function LanguageByIndex(ByVal index As Integer) As String
        Select Case index
            Case 1
                Return UiText.FirstLanguageCode
            Case 2
                Return UiText.SecondLanguageCode
        End Select
        ' Any other index, such as 0, 3 or a negative number, falls through the Select and gives
        ' an empty string instead of a code.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Messages are looked up by position, so both arrays must keep the same order and length (31
    ''' entries each). The tests rely on fixed indices, such as 5 for the limit label, 13 for "limit
    ''' reached" and 20 for invalid input. Entries with leading or trailing spaces are fragments
    ''' that are joined to numbers, for example index 11, a number, then index 12.
    ''' </summary>
    Public Shared ReadOnly FirstLanguageMessages() As String = {
        "Invertir y sumar hasta un palíndromo",
        "Este programa invierte las cifras de un número, las suma al número y repite hasta obtener un palíndromo o llegar al límite de iteraciones.",
        "=== Nuevo número ===",
        "Escriba un número entero positivo, solo con cifras.",
        "Número inicial:",
        "Límite de iteraciones:",
        "Inicio: ",
        "Palíndromo alcanzado",
        " ya es un palíndromo",
        "Palíndromo de ",
        " cifras a partir de un número de ",
        "tras ",
        " sumas",
        "Límite alcanzado en la iteración ",
        " (número inicial de ",
        " (último valor de ",
        " cifras)",
        " (sin palíndromo dentro del límite)",
        "Fin: ",
        "Pulse Enter para el siguiente número",
        "Entrada no válida; escríbala de nuevo.",
        " 'a las' ",
        "Pasos en: ",
        "Resultados en: ",
        "Elija el modo: 1 = límite fijo de 100 iteraciones, 2 = escribir el límite",
        "Escríbalo de nuevo para confirmar:",
        "Modo 1: límite fijo de 100 iteraciones.",
        "Modo 2: usted escribe el límite.",
        "La respuesta y la confirmación no coinciden.",
        " cifras",
        "Duración: "}

    ''' <summary>
    ''' Holds the English counterparts in the same positions: entry 11 "after " plus "4" plus entry
    ''' 12 " additions" gives "after 4 additions".
    ''' </summary>
    Public Shared ReadOnly SecondLanguageMessages() As String = {
        "Reverse and add to a palindrome",
        "This program reverses the digits of a number, adds them to the number and repeats until it gets a palindrome or reaches the iteration limit.",
        "=== New number ===",
        "Type a positive whole number, digits only.",
        "Start number:",
        "Iteration limit:",
        "Start: ",
        "Palindrome reached",
        " is already a palindrome",
        "Palindrome of ",
        " digits from a start number of ",
        "after ",
        " additions",
        "Limit reached at iteration ",
        " (start number of ",
        " (last value of ",
        " digits)",
        " (no palindrome within the limit)",
        "End: ",
        "Press Enter for the next number",
        "The input is not valid; type it again.",
        " 'at' ",
        "Steps in: ",
        "Results in: ",
        "Choose the mode: 1 = fixed limit of 100 iterations, 2 = type the limit",
        "Type it again to confirm:",
        "Mode 1: fixed limit of 100 iterations.",
        "Mode 2: you type the limit.",
        "The answer and its confirmation do not match.",
        " digits",
        "Duration: "}
End Class
