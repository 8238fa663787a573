''' <summary>
''' Progress of saving a list of entities; srcObject is the list being saved.
''' </summary>
Public Class StatusBar
    Public Shared Event OnValueChanged(ByVal Value As Integer, ByVal srcObject As Object)
End Class
