''' <summary>
''' Declares an empty public class that has no members and no behavior.
''' </summary>
Public Class ClsTerial

End Class
