''' <summary>
''' Provides the string and collection helpers that the T3D reader and writer share:
''' case-insensitive substring extraction, invariant-culture number conversion and linear searches
''' with Equals.
''' </summary>
Module Utils
    ''' <summary>
    ''' The end index is inclusive: ("abcdef",1,3) gives "bcd".
    ''' </summary>
    Function GetStringPart(ByVal str As String, ByVal begin As Int32, ByVal endd As Int32) As String
        Return str.Substring(begin, endd - begin + 1)
    End Function

    Function GetStringAfter(ByVal str As String, ByVal part As String) As String
        Return str.Substring(str.IndexOf(part, StringComparison.InvariantCultureIgnoreCase) + part.Length)
    End Function

    ''' <summary>
    ''' Starts after the first case-insensitive match of part and stops before the next endChar, or
    ''' at the end: ("a Class=Light Name=x","class=",' ') gives "Light".
    ''' </summary>
    Function GetStringAfter(ByVal str As String, ByVal part As String, ByVal endChar As Char) As String
        Dim strStart As Int32 = str.IndexOf(part, StringComparison.InvariantCultureIgnoreCase) + part.Length
        Dim strEnd As Int32
        Dim nextCharPos As Int32 = str.IndexOf(endChar, strStart)
        If nextCharPos <> -1 Then
            strEnd = nextCharPos - 1
        Else
            strEnd = str.Length - 1
        End If
        Return GetStringPart(str, strStart, strEnd)
    End Function

    ''' <summary>
    ''' Six decimals in invariant culture: 2 gives "2.000000".
    ''' </summary>
    Function NumToStr(ByVal val As Double) As String
        Return val.ToString("F6", Globalization.CultureInfo.InvariantCulture)
    End Function

    Function StrToNum(ByVal str As String) As Double
        Return Double.Parse(str, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Produces one byte per character, taken from Asc.
    ''' </summary>
    Function StringToByteArray(ByVal str As String) As Byte()
        Dim bytes(str.Length - 1) As Byte
        For i As Int32 = 0 To str.Length - 1
            bytes(i) = CByte(Asc(str.Chars(i)))
        Next
        Return bytes
    End Function

    Function ArrayContains(Of T)(ByVal arr() As T, ByVal value As T) As Boolean
        For i As Int32 = 0 To arr.GetUpperBound(0)
            If arr(i).Equals(value) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Linear scan with Equals, so each call costs the current list length.
    ''' </summary>
    Sub AddIfNotPresent(Of T)(ByVal list As List(Of T), ByVal value As T)
        For i As Int32 = 0 To list.Count - 1
            If list(i).Equals(value) Then Return
        Next

        list.Add(value)
    End Sub

    'Compares two strings, ignoring case
    Function Eq(ByVal s1 As String, ByVal s2 As String) As Boolean
        Return String.Equals(s1, s2, StringComparison.OrdinalIgnoreCase)
    End Function
End Module
