' Stand-in for the maker's language library (GSLang): one language listed in lang.db.
Public Class ClsLang

    Public Property LangID As Integer

    Public Property LangDesc As String

End Class
