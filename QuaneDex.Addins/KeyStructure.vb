' Holds three modifier-key flags that Clear resets together and KeyIsSelected tests together for
' any set.
Option Explicit On 
Option Strict On
Class KeyStructure
    Friend Control As Boolean
    Friend Alt As Boolean
    Friend Shift As Boolean


    Friend Sub Clear()
        Control = False
        Alt = False
        Shift = False
    End Sub

    Friend Function KeyIsSelected() As Boolean
        Return Control Or Alt Or Shift
    End Function
End Class
