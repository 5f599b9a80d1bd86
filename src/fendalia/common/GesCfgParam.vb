Namespace fendalia.common
Public Class GesCfgParam


    ''' <summary>
    ''' The key is looked up with a Nothing default, so a missing key or a non-numeric value returns
    ''' False and leaves Param untouched.
    ''' </summary>
    Public Function AssegnaParametroInt(ByRef Param As Integer, ByVal Paramstr As String, ByVal XMLFile As XMLFileConfig) As Boolean
        Dim str As String = XMLFile.GetSettingDefault(Paramstr, Nothing)
        If str Is Nothing OrElse Not IsNumeric(str) Then
            Return False
        Else
            ' The implicit String-to-Integer conversion rounds fractions to the nearest even
            ' integer ("2.5" gives 2). Numbers outside the Integer range throw OverflowException,
            ' which is not caught here.
            Param = str
            Return True
        End If
    End Function

    Public Function AssegnaParametroStr(ByRef Param As String, ByVal Paramstr As String, ByVal XMLFile As XMLFileConfig) As Boolean
        Dim str As String = XMLFile.GetSettingDefault(Paramstr, Nothing)
        If str Is Nothing Then
            Return False
        Else
            ' An empty value attribute still counts as found and sets Param to "".
            Param = str
            Return True
        End If
    End Function

    ''' <summary>
    ''' Example: key "5;3;2" with sep ";" gives startKey 4 (the one-based position made zero-based),
    ''' lenkey 3 and ndec 2. Parts after the third are ignored.
    ''' </summary>
    Public Function SplitKeyForNumber(key As String, sep As Char, ByRef startKey As Integer, ByRef lenkey As Integer, ByRef ndec As Integer) As Boolean
        Dim partiStr() As String
        Try
            partiStr = key.Split(sep)
            If UBound(partiStr) > 1 Then
                startKey = CInt(partiStr(0)) - 1
                lenkey = CInt(partiStr(1))
                ndec = CInt(partiStr(2))
                Return True
            End If
            Return False
        Catch ex As Exception
            ' A non-integer part lands here. Outputs assigned before the failing part keep their
            ' new values.
            Return False
        End Try
    End Function

    Public Function SplitKeyForString(key As String, sep As Char, ByRef startKey As Integer, ByRef lenkey As Integer) As Boolean
        Dim partiStr() As String
        Try
            partiStr = key.Split(sep)
            ' At least two parts are required; "5;3" gives startKey 4 and lenkey 3.
            If UBound(partiStr) > 0 Then
                startKey = CInt(partiStr(0)) - 1
                lenkey = CInt(partiStr(1))
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The last ndec characters are implied decimals. "12345" with ndec 2 splits into "123" and
    ''' "45" and gives 123.45; "45" alone gives 0.45; text shorter than ndec gives 0.
    ''' </summary>
    Public Function StrToDec(testo As String, ndec As Integer) As Decimal
        Dim ParteIntera As String = "0"
        Dim ParteDecimale As String = "0"
        Dim ris As Decimal
        Try
            testo = testo.Trim
            If ndec = 0 Then
                ris = CDec(testo)
                Return ris
            ElseIf testo.Length < ndec Then
                Return 0
            ElseIf testo.Length = ndec Then
                ParteDecimale = Right(testo, ndec)
                If IsNumeric(ParteDecimale) Then
                    ris = CDec(ParteDecimale) / (10 ^ ndec)
                    Return ris
                Else
                    Return 0
                End If
            Else
                If ndec > 0 Then
                    ParteDecimale = Right(testo, ndec)
                End If
                ParteIntera = Left(testo, Len(testo) - ndec)
                If IsNumeric(ParteIntera) And IsNumeric(ParteDecimale) Then
                    ris = CDec(ParteIntera & ParteDecimale) / (10 ^ ndec)
                    Return ris
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            ' Every failure returns 0, which cannot be told apart from a real zero.
            Return 0
        End Try
    End Function

    Public Function StrToInt(testo As String) As Integer
        ' For strings, = Nothing is also true for "", so both checks catch the empty case.
        If testo = Nothing OrElse testo = String.Empty Then
            Return 0
        End If
        Try
            If IsNumeric(testo) Then
                ' CInt rounds fractions to the nearest even integer. An overflow is caught below
                ' and returns 0.
                Return CInt(testo)
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
End Namespace
