''' <summary>
''' Plain data holder for an integer ID and six nullable flags. Each flag may be True, False or
''' unset.
''' </summary>
Public Class PishfarzCopyBarnameh
	Public Property ID As Integer
	Public Property Driver1 As Boolean?
	Public Property Driver2 As Boolean?
	Public Property Sender As Boolean?
	Public Property Receiver As Boolean?
	Public Property komisionBarnamehGhabli As Boolean?
	Public Property KomisionPishfarzha As Boolean?

End Class
