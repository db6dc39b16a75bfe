''' <summary>
''' Holds one shared VSPELib.VSPEApi instance, created on first use by GetVSPEApi, which activates
''' it with the stored key and then initializes it on every call. The public port methods each
''' return False and do not use that instance.
''' </summary>
Public Class VSPEHelper
    Private Shared VSPEClass As VSPELib.VSPEApi
    Private Const key As String = "YOUR_VSPE_ACTIVATION_KEY"
    Public Shared Function PortIsAvailable(Comport As String) As Boolean
		Return False
	End Function

	Public Shared Function CreateVPort(VPortIndex As Integer) As Boolean
		Return False
	End Function

	Public Shared Function RemoveDevice(ComportIndex As Integer) As Boolean

	End Function

	Private Shared Function GetVSPEApi() As VSPELib.VSPEApi
		If VSPEClass Is Nothing Then VSPEClass = New VSPELib.VSPEApi()
		VSPEClass.vspe_activate(key)
		' Не забываем вызвать метод вspe_initialize().
		VSPEClass.vspe_initialize()

		Return VSPEClass
	End Function

End Class
