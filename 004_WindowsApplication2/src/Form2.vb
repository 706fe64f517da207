''' <summary>The popup that shows the card number of the latest swipe.</summary>
Public Class Form2
End Class
