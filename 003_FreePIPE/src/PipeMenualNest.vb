''' <summary>
''' Declares PipeMenualNest as a public class with no members or behaviour.
''' </summary>
Public Class PipeMenualNest

End Class
