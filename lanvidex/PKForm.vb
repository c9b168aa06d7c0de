'The account's fight window, opened from Button32.
Public Class PKForm
    Inherits Form
    Public userform As UserFrm
End Class
