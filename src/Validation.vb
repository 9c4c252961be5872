''' <summary>
''' バリデーション, チェック用関数
''' </summary>
Public NotInheritable Class Validation
    ''' <summary>
    ''' 数値変換可能かチェックする
    ''' </summary>
    ''' <param name="stTarget">対象文字列</param>
    ''' <returns>True : 変換可能, False : 変換不能</returns>
    Public Shared Function IsNumeric(ByVal stTarget As String) As Boolean
        ' The parsed value is discarded. Empty or Nothing input returns False. Parsing uses the
        ' current culture.
        Dim dValue As Double
        Return Double.TryParse(stTarget, dValue)
    End Function

    ''' <summary>
    ''' 数値変換可能かチェックする
    ''' </summary>
    ''' <param name="oTarget">対象文字列</param>
    ''' <returns>True : 変換可能, False : 変換不能</returns>
    Public Shared Function IsNumeric(ByVal oTarget As Object) As Boolean
        ' Nothing, like empty input, returns False.
        Return oTarget IsNot Nothing AndAlso Validation.IsNumeric(oTarget.ToString)
    End Function
End Class
