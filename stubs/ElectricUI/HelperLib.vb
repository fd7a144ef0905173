' Stand-in for the ElectricUI framework: reading the data object that a page script hands to a
' function.

Public Class HelperLib
    ''' <summary>
    ''' The value under key in the JS data object, which WebUI hands on as a dictionary.
    ''' </summary>
    Public Shared Function getValueFromJSDataObject(jsonObj As Object, key As String) As Object
        Return CType(jsonObj, IDictionary(Of String, Object))(key)
    End Function
End Class
