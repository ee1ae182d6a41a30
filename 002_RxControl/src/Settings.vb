Imports Microsoft.Win32

''' <summary>
''' Keeps named values in the current user's registry under Path\AppName, so each program name has
''' its own settings and they last from one run to the next.
''' </summary>
Public Class Settings
    Private pKey As String

    Public Sub New(ByVal AppName As String, ByVal Path As String)
        pKey = Path & "\" & AppName
    End Sub

    ''' <summary>
    ''' Gives the stored value, or DefaultValue where none is stored. With Create set, the value given
    ''' is saved too, so a missing one is written as DefaultValue.
    ''' </summary>
    Public Function Load(ByVal Name As String, ByVal DefaultValue As Object, ByVal Create As Boolean) As Object
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(pKey)
        Load = Key.GetValue(Name, DefaultValue)
        Key.Close()
        If Create Then Save(Name, Load)
    End Function

    Public Sub Save(ByVal Name As String, ByVal Value As Object)
        Dim Key As RegistryKey = Registry.CurrentUser.CreateSubKey(pKey)
        Key.SetValue(Name, Value)
        Key.Close()
    End Sub
End Class
