'A small dialog asking for one value: Label1 asks, TextBox1 takes it, Button1 closes.
Public Class FormInputBox
End Class
