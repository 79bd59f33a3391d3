''' <summary>
''' Turns a schedule time such as "1 AM" or "2:30 PM" into the 24-hour "HH:mm" form the scan
''' timer compares with the clock.
''' </summary>
Public Module TimeConvert
    Public Function ConvertTime(ByVal TheTime As String) As String
        Return Format(CDate(TheTime), "HH:mm")
    End Function
End Module
