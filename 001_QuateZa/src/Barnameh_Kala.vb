''' <summary>
''' Holds one item record as auto-implemented properties with no logic or validation of its own, so
''' each value is exactly what the caller assigns. Nullable numeric and Boolean members can stay
''' Nothing to mark a value that was never set.
''' </summary>
Public Class Barnameh_Kala
  Public Property ID() As Long
  Public Property oldKalaGuid() As String
  ''' <summary>
  ''' Being Long?, ParentID can be Nothing for a record with no parent, which is distinct from a
  ''' parent ID of 0.
  ''' </summary>
  Public Property ParentID() As Long?
  Public Property KalaAsli() As String
  Public Property CodeKala() As String
  Public Property KalaFari() As String
  Public Property Vazn() As Integer?
  Public Property Nahai() As Boolean?
  Public Property NameBasteBandi() As String
  Public Property CodeBasteBandi() As String
  Public Property TedadBaste() As Integer?
  Public Property ArzeshKala() As Decimal?
  Public Property MablaghBime() As Decimal?
  Public Property RadifBarbari() As String
  Public Property RadifSefareshKarkhane() As String
  Public Property MeghdareTabieiLitr() As String
  Public Property VaznMakhsoos() As String
  Public Property Tozihat() As String
  Public Property IranCode() As String
  Public Property ShomareHavaleKarkhane() As String
  Public Property RadifSefaresh() As String
  Public Property TarikhBaskool() As String
  Public Property ShomareBaskool() As String
  Public Property Vazn2() As Integer?
  Public Property namesefaresh() As String
  Public Property shakhssefaresh() As String
  Public Property shomarefoolad() As String
  Public Property SahebOnlineName() As String
  Public Property ShomareDastoorPooyesh() As String
  Public Property ShomareHavalePooyesh() As String
  ''' <summary>
  ''' Arrays are reference types, so this property keeps the array it is given, and later changes to
  ''' that array show through here.
  ''' </summary>
  Public Property BarIMG() As Byte()

#Region "Kotah Mohlat Ezafe"    'kotah mohlat'

  ''' <summary>
  ''' The #Region only groups these lines in the editor and changes nothing about the class.
  ''' </summary>
  Public Property ContainerNumber As String
  Public Property HSCode As String
  Public Property ContainerCount As Integer?
  ''' <summary>
  ''' GrossWeight is kept as a String, so its text is never parsed or checked here.
  ''' </summary>
  Public Property GrossWeight As String
  Public Property ContainerType As String
  Public Property ContainerID As String

#End Region

End Class
