Module UpdateCheck

    Public Function TheRandTime() As String

        On Error Resume Next
        Randomize()
        Dim intValue As Single = Rnd()
        Dim TheHours As Integer
        Dim TheMins As Integer
        TheHours = Int(Rnd() * 11) + 1
        TheMins = Int(Rnd() * 59) + 1
        Dim TheDate As Date = DateAdd(DateInterval.Hour, TheHours, Now)
        Return DateAdd(DateInterval.Minute, TheMins, TheDate)

    End Function

End Module
