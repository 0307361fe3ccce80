''' <summary>
''' Messages shown to the user when a small-parcel line of the bill form can't be edited: the
''' CantFix* texts name the field whose new value the line would not take.
''' </summary>
Public NotInheritable Class MessageUser
    ''' <summary>
    ''' Validate and TakhsisCompanyCreateError name no field; the second reports that a small-parcel
    ''' edit was not made.
    ''' </summary>
    Public Const Validate As String = "اعتبارسنجی"
    Public Const TakhsisCompanyCreateError As String = "ویرایش کالای خرده انجام نشد"
    ''' <summary>
    ''' Consts are compiled into the code that uses them, so changing a text means rebuilding the
    ''' callers. These six cover the parcel's own fields.
    ''' </summary>
    Public Const CantFixCodeSazmankhorde As String = "مدرک شناسایی کالای خرده قابل اصلاح نیست"
    Public Const CantFixNameKala As String = "نام کالا قابل اصلاح نیست"
    Public Const CantFixCodeLojestic As String = "کد کالا قابل اصلاح نیست"
    Public Const CantFixVazn As String = "وزن کالا قابل اصلاح نیست"
    Public Const CantFixTedadBaste As String = "تعداد بسته قابل اصلاح نیست"
    Public Const CantFixArzeshKala As String = "ارزش کالا قابل اصلاح نیست"
    ''' <summary>
    ''' Sender fields run from name to the origin city's organisational code; the receiver group
    ''' below mirrors them for the destination.
    ''' </summary>
    Public Const CantFixNameSender As String = "نام فرستنده قابل اصلاح نیست"
    Public Const CantFixFamilySender As String = "نام خانوادگی فرستنده قابل اصلاح نیست"
    Public Const CantFixCodeMelliSender As String = "کد ملی فرستنده قابل اصلاح نیست"
    Public Const CantFixCityMabdaSender As String = "شهر مبدا قابل اصلاح نیست"
    Public Const CantFixCodePostiSender As String = "کد پستی مبدا قابل اصلاح نیست"
    Public Const CantFixAddressSender As String = "آدرس مبدا قابل اصلاح نیست"
    Public Const CantFixCodeSazmaniCityMabdaSender As String = "کد سازمانی شهر مبدا قابل اصلاح نیست"
    Public Const CantFixNameGirande As String = "نام گیرنده قابل اصلاح نیست"
    Public Const CantFixFamilyGirande As String = "نام خانوادگی گیرنده قابل اصلاح نیست"
    Public Const CantFixCodeMelliGirande As String = "کد ملی گیرنده قابل اصلاح نیست"
    Public Const CantFixCityGirandeMaghsad As String = "شهر مقصد قابل اصلاح نیست"
    Public Const CantFixCodePostiGirande As String = "کد پستی مقصد قابل اصلاح نیست"
    Public Const CantFixAddressGirande As String = "آدرس مقصد قابل اصلاح نیست"
    Public Const CantFixCodeSazmaniCityMaghsadGirande As String = "کد سازمانی شهر مقصد قابل اصلاح نیست"
End Class
