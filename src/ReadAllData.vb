''' <summary>
''' Declares a public class with no declared members, so its instances hold no state.
''' </summary>
Public Class ReadAllData

End Class
