' Stand-in for Excel (no Excel, no COM on these machines): the worksheet functions that scripts
' call, computed here. Arguments come as the engine parses them (numbers, or text read in the
' invariant culture).
Imports System.Globalization

Namespace Excel

    Public Class WorksheetFunction

        Public Function Sum(ParamArray Args As Object()) As Double
            Return Numbers(Args).Sum()
        End Function

        Public Function Max(ParamArray Args As Object()) As Double
            Return Numbers(Args).Max()
        End Function

        Public Function Average(ParamArray Args As Object()) As Double
            Return Numbers(Args).Average()
        End Function

        Public Function Power(Arg1 As Object, Arg2 As Object) As Double
            Return Math.Pow(Number(Arg1), Number(Arg2))
        End Function

        ''' <summary>Rounds to Arg2 digits (left of the point when negative), halves away from zero.</summary>
        Public Function Round(Arg1 As Object, Arg2 As Object) As Double
            Dim scale = Math.Pow(10, Math.Truncate(Number(Arg2)))
            Return Math.Round(Number(Arg1) * scale, MidpointRounding.AwayFromZero) / scale
        End Function

        ''' <summary>Each letter that follows a non-letter in upper case, the other letters in lower case.</summary>
        Public Function Proper(Arg1 As Object) As String
            Dim chars = CStr(Arg1).ToCharArray()
            For i = 0 To chars.Length - 1
                Dim start = i = 0 OrElse Not Char.IsLetter(chars(i - 1))
                chars(i) = If(start, Char.ToUpperInvariant(chars(i)), Char.ToLowerInvariant(chars(i)))
            Next
            Return New String(chars)
        End Function

        ''' <summary>No spaces at either end, and single spaces between words.</summary>
        Public Function Trim(Arg1 As Object) As String
            Return String.Join(" ", CStr(Arg1).Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        End Function

        Private Shared Function Numbers(args As Object()) As IEnumerable(Of Double)
            Return args.Select(AddressOf Number)
        End Function

        Private Shared Function Number(arg As Object) As Double
            Return Convert.ToDouble(arg, CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
