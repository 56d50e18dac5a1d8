Imports System.Text.RegularExpressions

Namespace Data
''' <summary>
''' HideModuleName lets callers write Instr or Replace without the module name. Inside the module
''' the unqualified names bind here, so the VB runtime versions are called fully qualified.
''' </summary>
<HideModuleName()> _
Public Module StringExtensions

    ''' <summary>Retrieves the location of a substring. Takes strings as a sequence of one based offsets and strings as a sub string of two or more characters going from leftmost to rightmost and returns the offset of the substring which is found at or after the start offset and ends before end if supplied.</summary>
    ''' <param name="sstr">The string to be searched.</param>
    ''' <param name="iStart">The location to start searching from.</param>
    ''' <param name="ssearch">The substring to be sought out.</param>
    ''' <param name="iComp">Comparison type to optionally specify case-sensitve look up.</param>
    ''' <returns>Returns the location of the substring.</returns>
    <DebuggerStepThrough()> _
    Public Function Instr(ByVal sstr As String, ByVal iStart As Integer, ByVal ssearch As String, ByVal iComp As CompareMethod) As Integer
        ' The argument order differs from InstrRev: start comes before the search string here and
        ' after it there, as in Strings.InStr and Strings.InStrRev.
        Return fnInstring(False, sstr, ssearch, iStart, iComp)
    End Function

    ''' <summary>Retrieves the location of a substring. Takes strings as a sequence of one based offsets and strings as a sub string of two or more characters going from rightmost to leftmost and returns the offset of the substring which is found before start but ending at or after start if supplied.</summary>
    ''' <param name="sstr">The string to be searched.</param>
    ''' <param name="ssearch">The substring to be sought out.</param>
    ''' <param name="iStart">The location to start searching from.</param>
    ''' <param name="iComp">Comparison type to optionally specify case-sensitve look up.</param>
    ''' <returns>Returns the location of the substring.</returns>
    <DebuggerStepThrough()> _
    Public Function InstrRev(ByVal sstr As String, ByVal ssearch As String, ByVal iStart As Integer, ByVal iComp As CompareMethod) As Integer
        Return fnInstring(True, sstr, ssearch, iStart, iComp)
    End Function

    ''' <summary>
    ''' Shared by Instr and InstrRev. A search string of the form /pattern/options goes to Regex,
    ''' anything else goes to the VB runtime functions. Both paths return a one-based position, with
    ''' 0 meaning no match.
    ''' </summary>
    Private Function fnInstring(ByVal isReverse As Boolean, ByVal sstr As String, ByVal ssearch As String, ByVal iStart As Integer, ByVal iComp As CompareMethod) As Integer
        Dim iCompare As CompareMethod
        Dim bUseDotNetRegEx As Boolean = False

        ' define a reg ex that recognises our extended regex
        ' in the form /abc/gi
        Dim sOptionsString As String = ""     ' /abc/  where g and i are options
        Dim sIndivOption As String = ""
        Dim iRegexOptions As RegexOptions = RegexOptions.None
        Dim cCount As Integer = 0


        ' RightToLeft makes Regex return the rightmost match inside the window searched below.
        If isReverse = True Then iRegexOptions = iRegexOptions Or RegexOptions.RightToLeft

        ' determine if the regex matches our required format
        If Regex.IsMatch(ssearch, "^/(.*)/([gmisw]{0,})$", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then
            ' must be a regular expression
            bUseDotNetRegEx = True

            ' chop off head regex delimiter
            ssearch = Strings.Right(ssearch, ssearch.Length - 1)

            ' find last regex delimiter
            If Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text) > 1 Then  ' 1 means it is the first character
                ' need to split the search string into two parts

                ' sOptionsString is the options eg. /abc/gi
                ' so in this case it will be gi
                sOptionsString = Strings.Right(ssearch, ssearch.Length - Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text))
                ' ssearch will be the regex with the options stripped off
                ssearch = Strings.Left(ssearch, ssearch.Length - (sOptionsString.Length + 1)) ' and tail reg ex delimiter

                ' now we have sOptionString, lets get the options
                ' loop through the string and determine if one of our options is there
                For cCount = 1 To sOptionsString.Length
                    ' For "/ab+c/gi" at this point: the leading slash is gone, the last slash sits
                    ' at position 5 of "ab+c/gi", sOptionsString is "gi" and ssearch is "ab+c".
                    sIndivOption = Microsoft.VisualBasic.Mid(sOptionsString, cCount, 1)
                    ' Option letters are case-insensitive. Only g, m, s, i and w get here: other
                    ' letters after the last slash make the search string plain text.
                    Select Case UCase(sIndivOption)
                        Case "G"
                            ' global replace. Does not apply to
                            ' Instr and InstrRev functions.
                        Case "M"
                            iRegexOptions = iRegexOptions Or RegexOptions.Multiline
                        Case "S"
                            iRegexOptions = iRegexOptions Or RegexOptions.Singleline
                        Case "I"
                            iRegexOptions = iRegexOptions Or RegexOptions.IgnoreCase
                        Case "W"
                            iRegexOptions = iRegexOptions Or RegexOptions.IgnorePatternWhitespace
                    End Select
                Next

            End If

            ' now do case comparison options
            ' must have passed a regex for this section of code to run
            ' compare string only valid for Instr and InstrRev
            If iComp = CompareMethod.Text Then iRegexOptions = iRegexOptions Or RegexOptions.IgnoreCase

        End If

        ' On the plain path, any iComp other than Binary is treated as Text.
        If bUseDotNetRegEx = False Then

            If iComp = CompareMethod.Binary Then
                iCompare = CompareMethod.Binary ' binary is 0
            Else
                iCompare = CompareMethod.Text
            End If
            If isReverse Then
                Return Strings.InStrRev(sstr, ssearch, iStart, iCompare)
            Else
                Return Strings.InStr(iStart, sstr, ssearch, iCompare)
            End If
        Else
            ' The options combine the letters after the closing slash, RightToLeft for reverse
            ' searches, and IgnoreCase when iComp is Text even without an i option.
            Dim r As Regex = New Regex(ssearch, iRegexOptions)
            ' For Instr the window runs from zero-based iStart - 1 to the end of sstr. iStart must
            ' be between 1 and sstr.Length + 1, or Match throws. For example sstr "xxabc", iStart
            ' 2 and "/abc/" search "xabc" and return 3. For InstrRev it covers sstr up to iStart,
            ' or all of it for -1.
            Dim rm As Match
            If isReverse Then
                If iStart = -1 Then iStart = sstr.Length
                rm = r.Match(sstr, 0, iStart)
            Else
                rm = r.Match(sstr, iStart - 1, sstr.Length - iStart + 1)
            End If

            'VB Instr function works on one based integers so add 1
            If rm.Success Then
                ' Index counts from the start of sstr, not from the window, so adding 1 gives the
                ' same one-based position Strings.InStr would report.
                Return rm.Index + 1
            Else
                Return 0
            End If
        End If
    End Function

    ''' <summary>Replaces a substring within a string.</summary>
    ''' <param name="sstr">The string to be searched.</param>
    ''' <param name="ssearch">The substring to be sought out.</param>
    ''' <param name="sreplace">The string to replace the substring with.</param>
    ''' <param name="iStart">The location to start searching from.</param>
    ''' <param name="iNum">The number of replacements to make in the string.</param>
    ''' <param name="iComp">Comparison type to optionally specify case-sensitive look up.</param>
    ''' <returns>Returns a string with the substring replaced.</returns>
    <DebuggerStepThrough()> _
    Public Function Replace(ByVal sstr As String, ByVal ssearch As String, ByVal sreplace As String, ByVal iStart As Integer, ByVal iNum As Integer, ByVal iComp As CompareMethod) As String

        ' The /pattern/options parsing below is the same as in fnInstring, and the two must be
        ' kept in step.
        Dim iCompare As CompareMethod
        Dim bUseDotNetRegEx As Boolean = False

        ' define a reg ex that recognises our extended regex
        ' in the form /abc/gi
        Dim sOptionsString As String = ""     ' /abc/  where g and i are options
        Dim sIndivOption As String = ""
        Dim iRegexOptions As RegexOptions = RegexOptions.None
        Dim cCount As Integer = 0

        ' determine if the regex matches our required format
        If Regex.IsMatch(ssearch, "^/(.*)/([gmisw]{0,})$", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then
            ' must be a regular expression
            bUseDotNetRegEx = True

            ' chop off head regex delimiter
            ssearch = Strings.Right(ssearch, ssearch.Length - 1)

            ' find last regex delimiter
            If Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text) > 1 Then  ' 1 means it is the first character
                ' need to split the search string into two parts

                ' sOptionsString is the options eg. /abc/gi
                ' so in this case it will be gi
                sOptionsString = Strings.Right(ssearch, ssearch.Length - Strings.InStrRev(ssearch, "/", -1, CompareMethod.Text))
                ' ssearch will be the regex with the options stripped off
                ssearch = Strings.Left(ssearch, ssearch.Length - (sOptionsString.Length + 1)) ' and tail reg ex delimiter

                ' now we have sOptionString, lets get the options
                ' loop through the string and determine if one of our options is there
                For cCount = 1 To sOptionsString.Length
                    sIndivOption = Microsoft.VisualBasic.Mid(sOptionsString, cCount, 1)
                    ' g does not make the replace global. iNum alone sets the count, and -1 means
                    ' all on both paths.
                    Select Case UCase(sIndivOption)
                        Case "G"
                            ' the number of replacements is set by iNum
                        Case "M"
                            iRegexOptions = iRegexOptions Or RegexOptions.Multiline
                        Case "S"
                            iRegexOptions = iRegexOptions Or RegexOptions.Singleline
                        Case "I"
                            iRegexOptions = iRegexOptions Or RegexOptions.IgnoreCase
                        Case "W"
                            iRegexOptions = iRegexOptions Or RegexOptions.IgnorePatternWhitespace
                    End Select
                Next

            End If

            ' now do case comparison options
            ' must have passed a regex for this section of code to run
            If iComp = CompareMethod.Text Then iRegexOptions = iRegexOptions Or RegexOptions.IgnoreCase

        End If

        If bUseDotNetRegEx = False Then

            If iComp = CompareMethod.Binary Then
                iCompare = CompareMethod.Binary ' binary is 0
            Else
                iCompare = CompareMethod.Text
            End If
            ' Microsoft.VisualBasic.Replace returns only the part of sstr from iStart on, so
            ' characters before iStart are dropped from the result.
            Return Microsoft.VisualBasic.Replace(sstr, ssearch, sreplace, iStart, iNum, iCompare)
        Else
            Dim r As Regex
            r = New Regex(ssearch, iRegexOptions)
            ' Regex.Replace takes a zero-based startat and returns the whole input, text before
            ' startat included. For example "aXbX" with "/X/", "-", iStart 3 and iNum -1 gives
            ' "aXb-" here but "b-" on the plain path. $ sequences in sreplace are substitutions
            ' here but literal text on the plain path.
            Return r.Replace(sstr, sreplace, iNum, iStart - 1)

        End If
    End Function

    ''' <summary>Filters an array of strings so that duplicate values are removed.</summary>
    ''' <param name="sender">The array to be filtered.</param>
    ''' <returns>Returns an array of strings with all duplicate values removed.</returns>
    <DebuggerStepThrough()> _
    Public Function RemoveDuplicates(ByVal sender As String()) As String()
        ' Distinct uses default case-sensitive string equality, then OrderBy sorts with the
        ' current culture, so the result is sorted and not in input order. {"b", "a", "B", "b"}
        ' gives three items. A Nothing array throws ArgumentNullException.
        Return sender.Select(Function(value) value).Distinct.OrderBy(Function(value) value).ToArray
    End Function


End Module

End Namespace
