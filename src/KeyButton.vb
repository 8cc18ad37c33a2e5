' Button that treats every key as input, so Tab and arrow keys reach its key events instead of
' moving focus.
Imports System.Windows.Forms

Public Class KeyButton
    Inherits Button


    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
        Return True
    End Function
End Class
