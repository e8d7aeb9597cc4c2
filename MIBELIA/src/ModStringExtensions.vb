Imports System.Runtime.CompilerServices

''' <summary>
''' Text-to-date conversions the program calls as String extensions; the conversion itself is
''' NorneTia.ClsUtility's. (Not named ModUtility: that name must keep meaning NorneTia.ModUtility in
''' the files that call ModUtility.ExistsFile.)
''' </summary>
Public Module ModStringExtensions

    ''' <summary>"yyyyMMddHHmmssfff..." to a Date; digits past the milliseconds are ignored.</summary>
    <Extension()>
    Public Function yyyyMMddHHmmssfff2Date(ByVal value As String) As Date
        Return NorneTia.ClsUtility.yyyyMMddHHmmssfff2Date(value)
    End Function

End Module
