Option Strict On
Option Explicit On

Namespace HavaleSazman
    
    ''' <summary>
    ''' The transfer order sent by InsertIntroduce. Its members are the fields SazmanHavale.str_Havale
    ''' carries.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class RcwIntroduceInfoCnt
        ''' <summary>
        ''' Each value-type member cannot be Nothing, so if it is never set it goes out as 0, or as
        ''' False for the Boolean ones.
        ''' </summary>
        Public Property AnyType As Integer
        ''' <summary>
        ''' The XML serializer leaves out string members that are Nothing, so a field not filled is
        ''' absent from the message rather than empty.
        ''' </summary>
        Public Property DocWithOwningAndPlaceTransportation As String
        ''' <summary>
        ''' Element names follow the property names exactly, including their case, so renaming any
        ''' member here changes what the service receives.
        ''' </summary>
        Public Property ShomareSanad As String
        Public Property AnbCode As String
        Public Property KarteHooshmandRanandeh As String
        Public Property KartHooshmandNavgan As String
        Public Property BargirPlateSerial As String
        Public Property BargirPlateNo As String
        Public Property TarikheSanad As String
        Public Property ShomareMelliFerestandeh As String
        Public Property NameFerestandeh As String
        Public Property FamileFerestandeh As String
        Public Property ShomareMelliGirandeh As String
        Public Property NameGirandeh As String
        Public Property FamileGirandeh As String
        Public Property AdreseMaghsad As String
        Public Property Adresesender As String
        Public Property hooshmandYadak As String
        ''' <summary>
        ''' CodeMaghsad and CodeMabdaa are Integers, unlike the other codes here, which are strings;
        ''' callers must convert them before assigning.
        ''' </summary>
        Public Property CodeMaghsad As Integer
        Public Property CodePostiMaghsad As String
        Public Property CodeMabdaa As Integer
        Public Property AnbCodeReceive As String
        ''' <summary>
        ''' HavaleBargashti, TrafficLoad and IsRobari default to False when not set.
        ''' </summary>
        Public Property HavaleBargashti As Boolean
        Public Property DriverPassword As String
        Public Property NavganPassword As String
        Public Property codemelliDriver1 As String
        Public Property TrafficLoad As Boolean
        Public Property IsRobari As Boolean
    End Class
    
    ''' <summary>
    ''' Reply item of GetBijakInfo.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BijakInfoCnt
    End Class
    
    ''' <summary>
    ''' Reply item of GetBijakInfo2: one consignment of the transfer order, with the members the
    ''' program shows. Every value is kept as the text the service sends.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>  _
    Partial Public Class BijakInfoCnt2
        ''' <summary>
        ''' These members are read back from the reply by name, so a renamed property stays Nothing
        ''' instead of failing.
        ''' </summary>
        Public Property CodeBijak As String
        Public Property BijakType As String
        Public Property CodeSanad As String
        Public Property TarikhSanad As String
        Public Property CodeVahedeShomaresh As String
        Public Property VahedeShomaresh As String
        Public Property SharheKala As String
        Public Property CodeKala As String
        ''' <summary>
        ''' Tedad and the weight and volume members arrive as text; any arithmetic on them needs
        ''' parsing by the caller, and a missing element leaves Nothing.
        ''' </summary>
        Public Property Tedad As String
        Public Property VazneKhales As String
        Public Property VazneNaKhales As String
        Public Property VazneMakhsoos As String
        Public Property MeghdareTabieiLitr As String
        Public Property ShomareKantinar As String
        Public Property AndazeKantiner As String
    End Class
    
End Namespace
