' Gives the application an Entity Framework database context whose model comes from an existing
' mapping, not from code conventions. The DbSet properties give query and change-tracking access
' to each mapped entity type. Each Sp_ method wraps one stored-procedure function import: it wraps
' every argument in an ObjectParameter, using a typed null when the argument is Nothing, and
' passes them with the import name to ObjectContext.ExecuteFunction. Wrappers typed ObjectResult
' return rows that are read as the result is enumerated, and wrappers typed Integer return the
' affected-row count. Every connection, parameter and function name is the value
' A.StringTable.GetString returns for a fixed index, and many wrappers reuse the same indexes for
' their shared date and time arguments.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

''' <summary>
''' Instances are built only through the parameterless constructor. A DbContext is not thread-safe,
''' so each unit of work should use its own instance. The sets and wrappers of one instance share
''' its connection and its change tracker.
''' </summary>
Public Class QuateZaEntities
    Inherits DbContext

    ''' <summary>
    ''' Passes one string to DbContext's name-or-connection-string constructor, so that string alone
    ''' decides which database and which model the context uses.
    ''' </summary>
    Public Sub New()
        ' The string is fetched each time a context is constructed. If it names a
        ' connection-string entry, that entry must carry model metadata. Otherwise Entity
        ' Framework falls back to building the model by convention and reaches OnModelCreating
        ' below.
        MyBase.New(A.StringTable.GetString(4219))
    End Sub

    ''' <summary>
    ''' Entity Framework calls this only when it must build the model from the classes by
    ''' convention. When the connection includes model metadata, the model is loaded from that
    ''' metadata and this override never runs.
    ''' </summary>
    Protected Overloads Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Throwing here makes a connection without model metadata fail at the first use of the
        ' context, instead of letting conventions invent a model that differs from the mapped
        ' database. Without the throw, that case would give quiet mismatches at query time instead
        ' of a clear error.
        Throw New UnintentionalCodeFirstException()
    End Sub

    ''' <summary>
    ''' DbContext finds each public DbSet property with a setter and assigns it during construction,
    ''' so these auto-properties are not Nothing on a live context. Overridable lets a subclass or
    ''' test double replace any set. Each set's entity type must exist in the mapped model, or the
    ''' first use of that set throws.
    ''' </summary>
    Public Overridable Property Account() As DbSet(Of Account)
    Public Overridable Property AnbarKind() As DbSet(Of AnbarKind)
    Public Overridable Property Bargir() As DbSet(Of Bargir)
    Public Overridable Property BarnameError() As DbSet(Of BarnameError)
    Public Overridable Property BarnameMasrafi() As DbSet(Of BarnameMasrafi)
    Public Overridable Property Cities() As DbSet(Of Cities)
    Public Overridable Property Driver() As DbSet(Of Driver)
    Public Overridable Property El_Havale() As DbSet(Of El_Havale)
    Public Overridable Property Fish() As DbSet(Of Fish)
    Public Overridable Property HavaleCityKind() As DbSet(Of HavaleCityKind)
    Public Overridable Property HavaleKarkhane() As DbSet(Of HavaleKarkhane)
    Public Overridable Property HavaleKarkhane_Kala() As DbSet(Of HavaleKarkhane_Kala)
    Public Overridable Property HavaleKarkhane_SubKala() As DbSet(Of HavaleKarkhane_SubKala)
    Public Overridable Property InsuranceCompany() As DbSet(Of InsuranceCompany)
    Public Overridable Property MabdaKindInHavale() As DbSet(Of MabdaKindInHavale)
    Public Overridable Property GarveraCity() As DbSet(Of GarveraCity)
    Public Overridable Property GarveraKala() As DbSet(Of GarveraKala)
    Public Overridable Property GarveraMekanizm() As DbSet(Of GarveraMekanizm)
    Public Overridable Property GarveraMogeyat() As DbSet(Of GarveraMogeyat)
    Public Overridable Property GarveraMogheyat_Kala() As DbSet(Of GarveraMogheyat_Kala)
    Public Overridable Property GarveraNB() As DbSet(Of GarveraNB)
    Public Overridable Property NumberingCities() As DbSet(Of NumberingCities)
    Public Overridable Property Ostan() As DbSet(Of Ostan)
    Public Overridable Property Package() As DbSet(Of Package)
    Public Overridable Property PishfarzCopyBarnameh() As DbSet(Of PishfarzCopyBarnameh)
    Public Overridable Property Return_Barnameh() As DbSet(Of Return_Barnameh)
    Public Overridable Property Return_Kala() As DbSet(Of Return_Kala)
    Public Overridable Property Sefaresh_Kala() As DbSet(Of Sefaresh_Kala)
    Public Overridable Property Sefaresh_SahamDaran() As DbSet(Of Sefaresh_SahamDaran)
    Public Overridable Property SubCities() As DbSet(Of SubCities)
    Public Overridable Property SubKala() As DbSet(Of SubKala)
    Public Overridable Property TarefeKeraye() As DbSet(Of TarefeKeraye)
    Public Overridable Property TarefeKeraye2() As DbSet(Of TarefeKeraye2)
    Public Overridable Property TozihatBarname() As DbSet(Of TozihatBarname)
    Public Overridable Property VasileName() As DbSet(Of VasileName)
    Public Overridable Property RegionalCode() As DbSet(Of RegionalCode)
    Public Overridable Property Sokhan() As DbSet(Of Sokhan)
    Public Overridable Property TarifBime() As DbSet(Of TarifBime)
    Public Overridable Property Sefaresh() As DbSet(Of Sefaresh)
    Public Overridable Property SubTarifBime() As DbSet(Of SubTarifBime)
    Public Overridable Property Navgan() As DbSet(Of Navgan)
    Public Overridable Property Barnameh_kala_khorde_DB() As DbSet(Of Barnameh_kala_khorde_DB)
    Public Overridable Property Barnameh_Kala() As DbSet(Of Barnameh_Kala)
    Public Overridable Property Barnameh_Girande() As DbSet(Of Barnameh_Girande)
    Public Overridable Property Barnamehposhtiban() As DbSet(Of Barnamehposhtiban)
    Public Overridable Property ReceiverSend() As DbSet(Of ReceiverSend)
    Public Overridable Property SettingPrint() As DbSet(Of SettingPrint)
    Public Overridable Property ConfigApp() As DbSet(Of ConfigApp)
    Public Overridable Property Kala() As DbSet(Of Kala)
    Public Overridable Property CompanyInf() As DbSet(Of CompanyInf)
    Public Overridable Property Pishfarz() As DbSet(Of Pishfarz)
    ''' <summary>
    ''' Callers use the property name, but the mapping comes from the model, not from the property,
    ''' so the name does not have to match any table.
    ''' </summary>
    Public Overridable Property Barnameh() As DbSet(Of Barnameh)

    ''' <summary>
    ''' Returns the rows of the function import at index 227 as Sp_DriverBedehi_Result objects. Each
    ''' row is materialized into one instance through the import's result mapping. The pattern here,
    ''' one ObjectParameter per argument followed by a single ExecuteFunction call, is repeated by
    ''' every wrapper below.
    ''' </summary>
    Public Overridable Function Sp_DriverBedehi(hooshmand As String) As ObjectResult(Of Sp_DriverBedehi_Result)
        ' ObjectParameter's value constructor rejects Nothing, so a missing argument goes to the
        ' (name, type) constructor instead. That leaves Value empty and sends a null typed as
        ' String. Example: hooshmand = Nothing gives a String parameter with no value, while
        ' hooshmand = "" is not Nothing and is sent as an empty string, so the procedure can treat
        ' the two differently. VB's If operator evaluates only the chosen branch, so the value
        ' constructor never sees Nothing.
        Dim hooshmandParameter As ObjectParameter = If(hooshmand IsNot Nothing, New ObjectParameter(A.StringTable.GetString(208), hooshmand), New ObjectParameter(A.StringTable.GetString(208), GetType(String)))

        ' DbContext implements IObjectContextAdapter explicitly, so the cast is needed to reach
        ' the underlying ObjectContext. ExecuteFunction runs the procedure during this call and
        ' wraps its reader. That result can be enumerated only once, so callers that need the rows
        ' twice should copy them to a list first.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_DriverBedehi_Result)(A.StringTable.GetString(227), hooshmandParameter)
    End Function

    ''' <summary>
    ''' Six string filters go to one procedure. Nothing here checks their format or checks that the
    ''' start comes before the end, so any parsing or comparison of the date and time text happens
    ''' in the database. Any of the filters may be Nothing.
    ''' </summary>
    Public Overridable Function Sp_DriverToWay(startdate As String, starttime As String, enddate As String, endtime As String, cityCode As String, bargirCode As String) As ObjectResult(Of Sp_DriverToWay_Result)
        ' Index 258 supplies the start-date parameter name in every wrapper that takes startdate,
        ' and 277, 296 and 311 do the same for starttime, enddate and endtime. Changing one of
        ' those strings changes the name sent by all of those wrappers at once.
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim cityCodeParameter As ObjectParameter = If(cityCode IsNot Nothing, New ObjectParameter(A.StringTable.GetString(326), cityCode), New ObjectParameter(A.StringTable.GetString(326), GetType(String)))
        ' bargirCode is sent under the name at index 343, which no other wrapper uses. The bargir
        ' argument of Sp_MaliVazni goes under index 1712 instead.
        Dim bargirCodeParameter As ObjectParameter = If(bargirCode IsNot Nothing, New ObjectParameter(A.StringTable.GetString(343), bargirCode), New ObjectParameter(A.StringTable.GetString(343), GetType(String)))

        ' The parameters are listed in declaration order, but each ObjectParameter carries its own
        ' name, and that name is what ties it to the import's parameter. So the name, not the
        ' position, has to agree with the model.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_DriverToWay_Result)(A.StringTable.GetString(364), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, cityCodeParameter, bargirCodeParameter)
    End Function

    ''' <summary>
    ''' Sends one string filter and returns Sp_MogheyatDuplicate_Result rows from the import at
    ''' index 410. When the procedure returns no rows, the result still exists and simply enumerates
    ''' nothing; it is not Nothing.
    ''' </summary>
    Public Overridable Function Sp_MogheyatDuplicate(mogheyat As String) As ObjectResult(Of Sp_MogheyatDuplicate_Result)
        ' As with every string argument here, mogheyat = Nothing becomes a typed null parameter,
        ' and any other text, including an empty string, is sent as given.
        Dim mogheyatParameter As ObjectParameter = If(mogheyat IsNot Nothing, New ObjectParameter(A.StringTable.GetString(393), mogheyat), New ObjectParameter(A.StringTable.GetString(393), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_MogheyatDuplicate_Result)(A.StringTable.GetString(410), mogheyatParameter)
    End Function

    ''' <summary>
    ''' Unlike the wrappers with their own result classes, this one reads each returned row as a
    ''' single String. The result is a sequence of those strings in the order the procedure returns
    ''' them.
    ''' </summary>
    Public Overridable Function Sp_ExportDataBarname(startdate As String, starttime As String, enddate As String, endtime As String) As ObjectResult(Of String)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))

        ' Reuses the four date and time parameter names from Sp_DriverToWay, so the same start and
        ' end strings can be passed to both wrappers and arrive under the same names.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)(A.StringTable.GetString(451), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter)
    End Function

    ''' <summary>
    ''' Adds two filters to the date-time window and returns Sp_Sefaresh_Result rows from the import
    ''' at index 530.
    ''' </summary>
    Public Overridable Function Sp_Sefaresh(startdate As String, starttime As String, enddate As String, endtime As String, shsefarsh As String, shhavaleh As String) As ObjectResult(Of Sp_Sefaresh_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' The name at index 492 belongs only to this wrapper. Sp_delmovaghat1 sends its similar
        ' argument under index 553, while both use index 511 for shhavaleh. Each procedure is
        ' therefore called with the names read from its own indexes.
        Dim shsefarshParameter As ObjectParameter = If(shsefarsh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(492), shsefarsh), New ObjectParameter(A.StringTable.GetString(492), GetType(String)))
        Dim shhavalehParameter As ObjectParameter = If(shhavaleh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(511), shhavaleh), New ObjectParameter(A.StringTable.GetString(511), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_Sefaresh_Result)(A.StringTable.GetString(530), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, shsefarshParameter, shhavalehParameter)
    End Function

    ''' <summary>
    ''' Returns an Integer, not rows. The non-generic ExecuteFunction gives the number of rows the
    ''' provider reports as affected. This can be zero when nothing matched, or negative when the
    ''' procedure reports no count. No result set reaches the caller.
    ''' </summary>
    Public Overridable Function Sp_delmovaghat1(shsefaresh As String, shhavaleh As String) As Integer
        Dim shsefareshParameter As ObjectParameter = If(shsefaresh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(553), shsefaresh), New ObjectParameter(A.StringTable.GetString(553), GetType(String)))
        Dim shhavalehParameter As ObjectParameter = If(shhavaleh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(511), shhavaleh), New ObjectParameter(A.StringTable.GetString(511), GetType(String)))

        ' Both parameters go to the import at index 574. A failure inside the procedure surfaces
        ' here as an exception, not as a special return value.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(574), shsefareshParameter, shhavalehParameter)
    End Function

    ''' <summary>
    ''' Takes no arguments, so ExecuteFunction gets only the import name at index 605 and an empty
    ''' parameter list. The rows come back as Sp_Spd1_Result.
    ''' </summary>
    Public Overridable Function Sp_Spd1() As ObjectResult(Of Sp_Spd1_Result)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_Spd1_Result)(A.StringTable.GetString(605))
    End Function

    ''' <summary>
    ''' Also has no parameters, but uses the non-generic call, so it returns only the affected-row
    ''' count of the import at index 620, and any rows the procedure selects are not read.
    ''' </summary>
    Public Overridable Function Sp_Spd2() As Integer
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(620))
    End Function

    ''' <summary>
    ''' Same shape as Sp_Spd1, against the import at index 635, returning Sp_Spd3_Result rows.
    ''' </summary>
    Public Overridable Function Sp_Spd3() As ObjectResult(Of Sp_Spd3_Result)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_Spd3_Result)(A.StringTable.GetString(635))
    End Function

    ''' <summary>
    ''' Takes two string arguments and returns plain strings, like Sp_ExportDataBarname. The
    ''' parameter names at indexes 650 and 663 are used by no other wrapper in this class.
    ''' </summary>
    Public Overridable Function Sp_PooyeshNotOnline(tarikh As String, pooyeshStartDate As String) As ObjectResult(Of String)
        Dim tarikhParameter As ObjectParameter = If(tarikh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(650), tarikh), New ObjectParameter(A.StringTable.GetString(650), GetType(String)))
        Dim pooyeshStartDateParameter As ObjectParameter = If(pooyeshStartDate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(663), pooyeshStartDate), New ObjectParameter(A.StringTable.GetString(663), GetType(String)))

        ' Each element of the result is one string column value. If the procedure returns that
        ' column as null, the element is Nothing.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)(A.StringTable.GetString(696), tarikhParameter, pooyeshStartDateParameter)
    End Function

    ''' <summary>
    ''' Takes no parameters and returns Sp_shirink_Result rows from the import at index 735.
    ''' </summary>
    Public Overridable Function Sp_shirink() As ObjectResult(Of Sp_shirink_Result)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_shirink_Result)(A.StringTable.GetString(735))
    End Function

    ''' <summary>
    ''' Returns the affected-row count for the procedure at index 778. Example:
    ''' Sp_RemoveZero(Nothing, "x") sends a String-typed null under the index-756 name and "x" under
    ''' the index-767 name. Neither argument is checked here.
    ''' </summary>
    Public Overridable Function Sp_RemoveZero(date1 As String, date2 As String) As Integer
        Dim date1Parameter As ObjectParameter = If(date1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(756), date1), New ObjectParameter(A.StringTable.GetString(756), GetType(String)))
        Dim date2Parameter As ObjectParameter = If(date2 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(767), date2), New ObjectParameter(A.StringTable.GetString(767), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(778), date1Parameter, date2Parameter)
    End Function

    ''' <summary>
    ''' Takes no arguments and returns an Integer, so callers learn only how many rows the provider
    ''' reported as affected by the import at index 805.
    ''' </summary>
    Public Overridable Function Sp_SetBarname2pooyesh() As Integer
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(805))
    End Function

    ''' <summary>
    ''' Returns a sequence of strings, one per row, from the import at index 848. When the procedure
    ''' returns no row the sequence is empty, so callers that take the first element must allow for
    ''' that.
    ''' </summary>
    Public Overridable Function Sp_lastradifbarbari() As ObjectResult(Of String)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)(A.StringTable.GetString(848))
    End Function

    ''' <summary>
    ''' Takes no parameters; the rows come back as Sp_lastdatebarcount_Result from the import at
    ''' index 887.
    ''' </summary>
    Public Overridable Function Sp_lastdatebarcount() As ObjectResult(Of Sp_lastdatebarcount_Result)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_lastdatebarcount_Result)(A.StringTable.GetString(887))
    End Function

    ''' <summary>
    ''' Takes only a start date and an end date, with no time parts, sent under the same names
    ''' (indexes 258 and 296) as the wider date-time wrappers.
    ''' </summary>
    Public Overridable Function Sp_BarnameKhodkar(startdate As String, enddate As String) As ObjectResult(Of Sp_BarnameKhodkar_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))

        ' Two parameters go to the import at index 926, and the rows are Sp_BarnameKhodkar_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameKhodkar_Result)(A.StringTable.GetString(926), startdateParameter, enddateParameter)
    End Function

    ''' <summary>
    ''' The four date-time strings and five status filters are all passed as strings. The wrapper
    ''' does not interpret flag values, so whatever text the caller gives, such as a digit or an
    ''' empty string, reaches the procedure unchanged.
    ''' </summary>
    Public Overridable Function Sp_BarnameListKol_Pooyesh(startdate As String, starttime As String, enddate As String, endtime As String, bedooneShomare As String, onlineShodeDarSazman As String, onlineShodeDarbime As String, sabtMovaghat As String, onlinePooyesh As String) As ObjectResult(Of Sp_BarnameListKol_Pooyesh_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' Indexes 961, 990, 1068 and 1093 are also used for the matching arguments of
        ' Sp_BarnameListKol, so both list procedures receive these flags under the same names.
        ' Index 1031 appears only here.
        Dim bedooneShomareParameter As ObjectParameter = If(bedooneShomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(961), bedooneShomare), New ObjectParameter(A.StringTable.GetString(961), GetType(String)))
        Dim onlineShodeDarSazmanParameter As ObjectParameter = If(onlineShodeDarSazman IsNot Nothing, New ObjectParameter(A.StringTable.GetString(990), onlineShodeDarSazman), New ObjectParameter(A.StringTable.GetString(990), GetType(String)))
        Dim onlineShodeDarbimeParameter As ObjectParameter = If(onlineShodeDarbime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1031), onlineShodeDarbime), New ObjectParameter(A.StringTable.GetString(1031), GetType(String)))
        Dim sabtMovaghatParameter As ObjectParameter = If(sabtMovaghat IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1068), sabtMovaghat), New ObjectParameter(A.StringTable.GetString(1068), GetType(String)))
        Dim onlinePooyeshParameter As ObjectParameter = If(onlinePooyesh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1093), onlinePooyesh), New ObjectParameter(A.StringTable.GetString(1093), GetType(String)))

        ' All nine parameters are passed to the import at index 1120, and the rows are
        ' Sp_BarnameListKol_Pooyesh_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameListKol_Pooyesh_Result)(A.StringTable.GetString(1120), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, bedooneShomareParameter, onlineShodeDarSazmanParameter, onlineShodeDarbimeParameter, sabtMovaghatParameter, onlinePooyeshParameter)
    End Function

    ''' <summary>
    ''' The argument is written [date] because Date is a reserved word in Visual Basic. The brackets
    ''' change only how the identifier is written, not the value passed.
    ''' </summary>
    Public Overridable Function Sp_RemoveBackupBarnameh([date] As String) As Integer
        ' The name at index 1171 is used only by this wrapper. A Nothing date is still sent, as a
        ' String-typed null, rather than being skipped.
        Dim dateParameter As ObjectParameter = If([date] IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1171), [date]), New ObjectParameter(A.StringTable.GetString(1171), GetType(String)))

        ' Uses the non-generic call, so the return value is the affected-row count from the import
        ' at index 1180.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(1180), dateParameter)
    End Function

    ''' <summary>
    ''' Searches with eleven string fields and one optional Integer. The strings follow the usual
    ''' rule that Nothing becomes a typed null, and isweb follows the Nullable rule described below.
    ''' The rows come back as Sp_ReciveSendList_Result.
    ''' </summary>
    Public Overridable Function Sp_ReciveSendList(codeSystemi As String, name As String, family As String, codeEkhtesasi As String, codeMelli As String, shahr As String, adress As String, codePosti As String, codeAnbar As String, mobile As String, tel As String, isweb As Nullable(Of Integer)) As ObjectResult(Of Sp_ReciveSendList_Result)
        Dim codeSystemiParameter As ObjectParameter = If(codeSystemi IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1227), codeSystemi), New ObjectParameter(A.StringTable.GetString(1227), GetType(String)))
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1250), name), New ObjectParameter(A.StringTable.GetString(1250), GetType(String)))
        Dim familyParameter As ObjectParameter = If(family IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1259), family), New ObjectParameter(A.StringTable.GetString(1259), GetType(String)))
        Dim codeEkhtesasiParameter As ObjectParameter = If(codeEkhtesasi IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1272), codeEkhtesasi), New ObjectParameter(A.StringTable.GetString(1272), GetType(String)))
        Dim codeMelliParameter As ObjectParameter = If(codeMelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1299), codeMelli), New ObjectParameter(A.StringTable.GetString(1299), GetType(String)))
        Dim shahrParameter As ObjectParameter = If(shahr IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1318), shahr), New ObjectParameter(A.StringTable.GetString(1318), GetType(String)))
        Dim adressParameter As ObjectParameter = If(adress IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1329), adress), New ObjectParameter(A.StringTable.GetString(1329), GetType(String)))
        Dim codePostiParameter As ObjectParameter = If(codePosti IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1342), codePosti), New ObjectParameter(A.StringTable.GetString(1342), GetType(String)))
        Dim codeAnbarParameter As ObjectParameter = If(codeAnbar IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1361), codeAnbar), New ObjectParameter(A.StringTable.GetString(1361), GetType(String)))
        Dim mobileParameter As ObjectParameter = If(mobile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1380), mobile), New ObjectParameter(A.StringTable.GetString(1380), GetType(String)))
        Dim telParameter As ObjectParameter = If(tel IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1393), tel), New ObjectParameter(A.StringTable.GetString(1393), GetType(String)))
        ' For the Nullable argument the test is HasValue, not IsNot Nothing. Example: isweb = 1
        ' boxes to the Integer 1 and is sent with that value. isweb = Nothing leaves HasValue
        ' False and sends a null typed as Integer, not String, so the procedure still receives an
        ' integer parameter.
        Dim iswebParameter As ObjectParameter = If(isweb.HasValue, New ObjectParameter(A.StringTable.GetString(1400), isweb), New ObjectParameter(A.StringTable.GetString(1400), GetType(Integer)))

        ' Twelve parameters go to the import at index 1411 in declaration order. The first ten
        ' names, indexes 1227 to 1380, stay the same even when their arguments are Nothing.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_ReciveSendList_Result)(A.StringTable.GetString(1411), codeSystemiParameter, nameParameter, familyParameter, codeEkhtesasiParameter, codeMelliParameter, shahrParameter, adressParameter, codePostiParameter, codeAnbarParameter, mobileParameter, telParameter, iswebParameter)
    End Function

    ''' <summary>
    ''' Sends five string filters and the optional isweb flag to the import at index 1518, and
    ''' returns Sp_NavganList_Result rows.
    ''' </summary>
    Public Overridable Function Sp_NavganList(codeSystemi As String, hooshmand As String, nameVasile As String, nameBargir As String, pelak As String, isweb As Nullable(Of Integer)) As ObjectResult(Of Sp_NavganList_Result)
        Dim codeSystemiParameter As ObjectParameter = If(codeSystemi IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1227), codeSystemi), New ObjectParameter(A.StringTable.GetString(1227), GetType(String)))
        ' hooshmand goes under the name at index 1446 here, the same as in Sp_DriverList, while
        ' Sp_DriverBedehi sends its hooshmand under index 208. Each wrapper must keep the name its
        ' own import declares.
        Dim hooshmandParameter As ObjectParameter = If(hooshmand IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1446), hooshmand), New ObjectParameter(A.StringTable.GetString(1446), GetType(String)))
        Dim nameVasileParameter As ObjectParameter = If(nameVasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1465), nameVasile), New ObjectParameter(A.StringTable.GetString(1465), GetType(String)))
        Dim nameBargirParameter As ObjectParameter = If(nameBargir IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1486), nameBargir), New ObjectParameter(A.StringTable.GetString(1486), GetType(String)))
        Dim pelakParameter As ObjectParameter = If(pelak IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1507), pelak), New ObjectParameter(A.StringTable.GetString(1507), GetType(String)))
        ' This isweb line is the same as the one in Sp_ReciveSendList. An empty value still
        ' reaches the procedure as an Integer-typed null.
        Dim iswebParameter As ObjectParameter = If(isweb.HasValue, New ObjectParameter(A.StringTable.GetString(1400), isweb), New ObjectParameter(A.StringTable.GetString(1400), GetType(Integer)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_NavganList_Result)(A.StringTable.GetString(1518), codeSystemiParameter, hooshmandParameter, nameVasileParameter, nameBargirParameter, pelakParameter, iswebParameter)
    End Function

    ''' <summary>
    ''' Twenty-four string filters, all following the Nothing-to-typed-null rule, go to the import
    ''' at index 1963 and return Sp_MaliVazni_Result rows. Sp_digitalPrint takes these same
    ''' arguments under the same name indexes and adds two more.
    ''' </summary>
    Public Overridable Function Sp_MaliVazni(idbarname As String, startdate As String, starttime As String, enddate As String, endtime As String, sh1 As String, sh2 As String, sendname As String, sendfamily As String, hooshmandriver As String, codemelli As String, pelakvasile As String, serialvasile As String, bargir As String, sendnamegirande As String, sendfamilygirande As String, shahrmaghsad As String, sahamdar As String, azshahr As String, outOfOstan As String, kalaasli As String, kalaFari As String, shomareSefaresh As String, shomareDastoor As String) As ObjectResult(Of Sp_MaliVazni_Result)
        Dim idbarnameParameter As ObjectParameter = If(idbarname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1545), idbarname), New ObjectParameter(A.StringTable.GetString(1545), GetType(String)))
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' sh1 and sh2 use the names at indexes 1564 and 1571, the same names Sp_BarnameList,
        ' Sp_BarnameList2n and Sp_digitalPrint use for their sh1 and sh2.
        Dim sh1Parameter As ObjectParameter = If(sh1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1564), sh1), New ObjectParameter(A.StringTable.GetString(1564), GetType(String)))
        Dim sh2Parameter As ObjectParameter = If(sh2 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1571), sh2), New ObjectParameter(A.StringTable.GetString(1571), GetType(String)))
        Dim sendnameParameter As ObjectParameter = If(sendname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1578), sendname), New ObjectParameter(A.StringTable.GetString(1578), GetType(String)))
        Dim sendfamilyParameter As ObjectParameter = If(sendfamily IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1595), sendfamily), New ObjectParameter(A.StringTable.GetString(1595), GetType(String)))
        Dim hooshmandriverParameter As ObjectParameter = If(hooshmandriver IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1616), hooshmandriver), New ObjectParameter(A.StringTable.GetString(1616), GetType(String)))
        ' Index 1645 for codemelli is shared with Sp_DriverList, Sp_BarnameListKarkerd and
        ' Sp_digitalPrint, so a change to that string affects all four procedures.
        Dim codemelliParameter As ObjectParameter = If(codemelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1645), codemelli), New ObjectParameter(A.StringTable.GetString(1645), GetType(String)))
        Dim pelakvasileParameter As ObjectParameter = If(pelakvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1664), pelakvasile), New ObjectParameter(A.StringTable.GetString(1664), GetType(String)))
        Dim serialvasileParameter As ObjectParameter = If(serialvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1687), serialvasile), New ObjectParameter(A.StringTable.GetString(1687), GetType(String)))
        Dim bargirParameter As ObjectParameter = If(bargir IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1712), bargir), New ObjectParameter(A.StringTable.GetString(1712), GetType(String)))
        Dim sendnamegirandeParameter As ObjectParameter = If(sendnamegirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1725), sendnamegirande), New ObjectParameter(A.StringTable.GetString(1725), GetType(String)))
        Dim sendfamilygirandeParameter As ObjectParameter = If(sendfamilygirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1756), sendfamilygirande), New ObjectParameter(A.StringTable.GetString(1756), GetType(String)))
        Dim shahrmaghsadParameter As ObjectParameter = If(shahrmaghsad IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1791), shahrmaghsad), New ObjectParameter(A.StringTable.GetString(1791), GetType(String)))
        Dim sahamdarParameter As ObjectParameter = If(sahamdar IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1816), sahamdar), New ObjectParameter(A.StringTable.GetString(1816), GetType(String)))
        Dim azshahrParameter As ObjectParameter = If(azshahr IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1833), azshahr), New ObjectParameter(A.StringTable.GetString(1833), GetType(String)))
        Dim outOfOstanParameter As ObjectParameter = If(outOfOstan IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1848), outOfOstan), New ObjectParameter(A.StringTable.GetString(1848), GetType(String)))
        Dim kalaasliParameter As ObjectParameter = If(kalaasli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1869), kalaasli), New ObjectParameter(A.StringTable.GetString(1869), GetType(String)))
        Dim kalaFariParameter As ObjectParameter = If(kalaFari IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1886), kalaFari), New ObjectParameter(A.StringTable.GetString(1886), GetType(String)))
        Dim shomareSefareshParameter As ObjectParameter = If(shomareSefaresh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1903), shomareSefaresh), New ObjectParameter(A.StringTable.GetString(1903), GetType(String)))
        Dim shomareDastoorParameter As ObjectParameter = If(shomareDastoor IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1934), shomareDastoor), New ObjectParameter(A.StringTable.GetString(1934), GetType(String)))

        ' Each parameter built above must appear in this call; a parameter that is built but left
        ' out of the list is never sent.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_MaliVazni_Result)(A.StringTable.GetString(1963), idbarnameParameter, startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, sh1Parameter, sh2Parameter, sendnameParameter, sendfamilyParameter, hooshmandriverParameter, codemelliParameter, pelakvasileParameter, serialvasileParameter, bargirParameter, sendnamegirandeParameter, sendfamilygirandeParameter, shahrmaghsadParameter, sahamdarParameter, azshahrParameter, outOfOstanParameter, kalaasliParameter, kalaFariParameter, shomareSefareshParameter, shomareDastoorParameter)
    End Function

    ''' <summary>
    ''' Takes no parameters and uses the non-generic call, returning the affected-row count of the
    ''' import at index 1988.
    ''' </summary>
    Public Overridable Function Sp_Spd4() As Integer
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(A.StringTable.GetString(1988))
    End Function

    ''' <summary>
    ''' Sends seven string filters and the optional isweb flag. The names at indexes 1227, 1250,
    ''' 1259 and 1380 match Sp_ReciveSendList, and 1645 matches the codemelli name used by the Mali,
    ''' print and Karkerd wrappers.
    ''' </summary>
    Public Overridable Function Sp_DriverList(codeSystemi As String, name As String, family As String, hooshmand As String, shGavahiname As String, codemelli As String, mobile As String, isweb As Nullable(Of Integer)) As ObjectResult(Of Sp_DriverList_Result)
        Dim codeSystemiParameter As ObjectParameter = If(codeSystemi IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1227), codeSystemi), New ObjectParameter(A.StringTable.GetString(1227), GetType(String)))
        Dim nameParameter As ObjectParameter = If(name IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1250), name), New ObjectParameter(A.StringTable.GetString(1250), GetType(String)))
        Dim familyParameter As ObjectParameter = If(family IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1259), family), New ObjectParameter(A.StringTable.GetString(1259), GetType(String)))
        Dim hooshmandParameter As ObjectParameter = If(hooshmand IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1446), hooshmand), New ObjectParameter(A.StringTable.GetString(1446), GetType(String)))
        ' shGavahiname goes under the name at index 2003, which only this wrapper uses.
        Dim shGavahinameParameter As ObjectParameter = If(shGavahiname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2003), shGavahiname), New ObjectParameter(A.StringTable.GetString(2003), GetType(String)))
        Dim codemelliParameter As ObjectParameter = If(codemelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1645), codemelli), New ObjectParameter(A.StringTable.GetString(1645), GetType(String)))
        Dim mobileParameter As ObjectParameter = If(mobile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1380), mobile), New ObjectParameter(A.StringTable.GetString(1380), GetType(String)))
        ' Handled the same way as isweb in Sp_ReciveSendList: a value is sent as an Integer, and
        ' no value is sent as an Integer-typed null.
        Dim iswebParameter As ObjectParameter = If(isweb.HasValue, New ObjectParameter(A.StringTable.GetString(1400), isweb), New ObjectParameter(A.StringTable.GetString(1400), GetType(Integer)))

        ' Eight parameters go to the import at index 2028, and the rows are Sp_DriverList_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_DriverList_Result)(A.StringTable.GetString(2028), codeSystemiParameter, nameParameter, familyParameter, hooshmandParameter, shGavahinameParameter, codemelliParameter, mobileParameter, iswebParameter)
    End Function

    ''' <summary>
    ''' Takes the date-time window plus six lookup strings. pelakVasile and serialVasile here use
    ''' indexes 2088 and 2111, not the 1664 and 1687 that Sp_MaliVazni uses for its similarly named
    ''' arguments, so the parameter lines cannot be copied between the two.
    ''' </summary>
    Public Overridable Function Sp_BarnameListKarkerd(startdate As String, starttime As String, enddate As String, endtime As String, hooshmandDriver1 As String, codemelli As String, pelakVasile As String, serialVasile As String, girandeName As String, girandeFamily As String) As ObjectResult(Of Sp_BarnameListKarkerd_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' hooshmandDriver1 is sent under index 2055, a name used by no other wrapper.
        Dim hooshmandDriver1Parameter As ObjectParameter = If(hooshmandDriver1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2055), hooshmandDriver1), New ObjectParameter(A.StringTable.GetString(2055), GetType(String)))
        Dim codemelliParameter As ObjectParameter = If(codemelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1645), codemelli), New ObjectParameter(A.StringTable.GetString(1645), GetType(String)))
        Dim pelakVasileParameter As ObjectParameter = If(pelakVasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2088), pelakVasile), New ObjectParameter(A.StringTable.GetString(2088), GetType(String)))
        Dim serialVasileParameter As ObjectParameter = If(serialVasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2111), serialVasile), New ObjectParameter(A.StringTable.GetString(2111), GetType(String)))
        Dim girandeNameParameter As ObjectParameter = If(girandeName IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2136), girandeName), New ObjectParameter(A.StringTable.GetString(2136), GetType(String)))
        Dim girandeFamilyParameter As ObjectParameter = If(girandeFamily IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2159), girandeFamily), New ObjectParameter(A.StringTable.GetString(2159), GetType(String)))

        ' Ten parameters go to the import at index 2186, and the rows are returned as
        ' Sp_BarnameListKarkerd_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameListKarkerd_Result)(A.StringTable.GetString(2186), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, hooshmandDriver1Parameter, codemelliParameter, pelakVasileParameter, serialVasileParameter, girandeNameParameter, girandeFamilyParameter)
    End Function

    ''' <summary>
    ''' Takes a date-only window, like Sp_BarnameKhodkar, and returns Sp_GarveraMogeyat_Result rows
    ''' from the import at index 2229.
    ''' </summary>
    Public Overridable Function Sp_GarveraMogeyat(startdate As String, enddate As String) As ObjectResult(Of Sp_GarveraMogeyat_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_GarveraMogeyat_Result)(A.StringTable.GetString(2229), startdateParameter, enddateParameter)
    End Function

    ''' <summary>
    ''' Takes the date-time window plus azshomare and tashomare, sent under indexes 2266 and 2285.
    ''' Sp_MovadianEbtal takes exactly the same arguments under the same names but calls the import
    ''' at index 2616 and returns its own result type.
    ''' </summary>
    Public Overridable Function Sp_Movadian(startdate As String, starttime As String, enddate As String, endtime As String, azshomare As String, tashomare As String) As ObjectResult(Of Sp_Movadian_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' azshomare and tashomare are not compared with each other here. If both are Nothing, both
        ' are sent as String-typed nulls.
        Dim azshomareParameter As ObjectParameter = If(azshomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2266), azshomare), New ObjectParameter(A.StringTable.GetString(2266), GetType(String)))
        Dim tashomareParameter As ObjectParameter = If(tashomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2285), tashomare), New ObjectParameter(A.StringTable.GetString(2285), GetType(String)))

        ' Six parameters go to the import at index 2304, and the rows are Sp_Movadian_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_Movadian_Result)(A.StringTable.GetString(2304), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, azshomareParameter, tashomareParameter)
    End Function

    ''' <summary>
    ''' Sends three strings to the import at index 2364 under the names at 2327, 2332 and 2345, and
    ''' returns Sp_BarnameListKol_Single_Result rows. The arguments are typed String, so a caller
    ''' holding a number must convert it before the call.
    ''' </summary>
    Public Overridable Function Sp_BarnameListKol_Single(iD As String, iDKala As String, iDGirande As String) As ObjectResult(Of Sp_BarnameListKol_Single_Result)
        Dim iDParameter As ObjectParameter = If(iD IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2327), iD), New ObjectParameter(A.StringTable.GetString(2327), GetType(String)))
        Dim iDKalaParameter As ObjectParameter = If(iDKala IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2332), iDKala), New ObjectParameter(A.StringTable.GetString(2332), GetType(String)))
        Dim iDGirandeParameter As ObjectParameter = If(iDGirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2345), iDGirande), New ObjectParameter(A.StringTable.GetString(2345), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameListKol_Single_Result)(A.StringTable.GetString(2364), iDParameter, iDKalaParameter, iDGirandeParameter)
    End Function

    ''' <summary>
    ''' Takes thirteen string arguments: the date-time window, six tag strings, sh1, sh2 and
    ''' typeGirande. Sp_BarnameList2n takes the same arguments under the same names. The two differ
    ''' only in the import they call (indexes 2554 and 2583) and in their result types.
    ''' </summary>
    Public Overridable Function Sp_BarnameList(startdate As String, starttime As String, enddate As String, endtime As String, bateltag As String, driver1tag As String, driver2tag As String, vasiletag As String, shomaretag As String, nahayitag As String, sh1 As String, sh2 As String, typeGirande As String) As ObjectResult(Of Sp_BarnameList_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' The tag strings are passed through untouched; the wrapper gives no meaning to any
        ' particular value.
        Dim bateltagParameter As ObjectParameter = If(bateltag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2413), bateltag), New ObjectParameter(A.StringTable.GetString(2413), GetType(String)))
        Dim driver1tagParameter As ObjectParameter = If(driver1tag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2430), driver1tag), New ObjectParameter(A.StringTable.GetString(2430), GetType(String)))
        Dim driver2tagParameter As ObjectParameter = If(driver2tag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2451), driver2tag), New ObjectParameter(A.StringTable.GetString(2451), GetType(String)))
        Dim vasiletagParameter As ObjectParameter = If(vasiletag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2472), vasiletag), New ObjectParameter(A.StringTable.GetString(2472), GetType(String)))
        Dim shomaretagParameter As ObjectParameter = If(shomaretag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2491), shomaretag), New ObjectParameter(A.StringTable.GetString(2491), GetType(String)))
        Dim nahayitagParameter As ObjectParameter = If(nahayitag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2512), nahayitag), New ObjectParameter(A.StringTable.GetString(2512), GetType(String)))
        Dim sh1Parameter As ObjectParameter = If(sh1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1564), sh1), New ObjectParameter(A.StringTable.GetString(1564), GetType(String)))
        Dim sh2Parameter As ObjectParameter = If(sh2 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1571), sh2), New ObjectParameter(A.StringTable.GetString(1571), GetType(String)))
        ' typeGirande uses the name at index 2531 in both this wrapper and Sp_BarnameList2n.
        Dim typeGirandeParameter As ObjectParameter = If(typeGirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2531), typeGirande), New ObjectParameter(A.StringTable.GetString(2531), GetType(String)))

        ' Thirteen parameters go to the import at index 2554, and the rows are
        ' Sp_BarnameList_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameList_Result)(A.StringTable.GetString(2554), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, bateltagParameter, driver1tagParameter, driver2tagParameter, vasiletagParameter, shomaretagParameter, nahayitagParameter, sh1Parameter, sh2Parameter, typeGirandeParameter)
    End Function

    ''' <summary>
    ''' Builds its thirteen parameters line for line as Sp_BarnameList does and sends them to the
    ''' import at index 2583. The rows are Sp_BarnameList2n_Result.
    ''' </summary>
    Public Overridable Function Sp_BarnameList2n(startdate As String, starttime As String, enddate As String, endtime As String, bateltag As String, driver1tag As String, driver2tag As String, vasiletag As String, shomaretag As String, nahayitag As String, sh1 As String, sh2 As String, typeGirande As String) As ObjectResult(Of Sp_BarnameList2n_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim bateltagParameter As ObjectParameter = If(bateltag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2413), bateltag), New ObjectParameter(A.StringTable.GetString(2413), GetType(String)))
        Dim driver1tagParameter As ObjectParameter = If(driver1tag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2430), driver1tag), New ObjectParameter(A.StringTable.GetString(2430), GetType(String)))
        Dim driver2tagParameter As ObjectParameter = If(driver2tag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2451), driver2tag), New ObjectParameter(A.StringTable.GetString(2451), GetType(String)))
        Dim vasiletagParameter As ObjectParameter = If(vasiletag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2472), vasiletag), New ObjectParameter(A.StringTable.GetString(2472), GetType(String)))
        Dim shomaretagParameter As ObjectParameter = If(shomaretag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2491), shomaretag), New ObjectParameter(A.StringTable.GetString(2491), GetType(String)))
        Dim nahayitagParameter As ObjectParameter = If(nahayitag IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2512), nahayitag), New ObjectParameter(A.StringTable.GetString(2512), GetType(String)))
        Dim sh1Parameter As ObjectParameter = If(sh1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1564), sh1), New ObjectParameter(A.StringTable.GetString(1564), GetType(String)))
        Dim sh2Parameter As ObjectParameter = If(sh2 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1571), sh2), New ObjectParameter(A.StringTable.GetString(1571), GetType(String)))
        Dim typeGirandeParameter As ObjectParameter = If(typeGirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2531), typeGirande), New ObjectParameter(A.StringTable.GetString(2531), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameList2n_Result)(A.StringTable.GetString(2583), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, bateltagParameter, driver1tagParameter, driver2tagParameter, vasiletagParameter, shomaretagParameter, nahayitagParameter, sh1Parameter, sh2Parameter, typeGirandeParameter)
    End Function

    ''' <summary>
    ''' Uses the same arguments and parameter names as Sp_Movadian, sent to the import at index
    ''' 2616. The rows are Sp_MovadianEbtal_Result.
    ''' </summary>
    Public Overridable Function Sp_MovadianEbtal(startdate As String, starttime As String, enddate As String, endtime As String, azshomare As String, tashomare As String) As ObjectResult(Of Sp_MovadianEbtal_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim azshomareParameter As ObjectParameter = If(azshomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2266), azshomare), New ObjectParameter(A.StringTable.GetString(2266), GetType(String)))
        Dim tashomareParameter As ObjectParameter = If(tashomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2285), tashomare), New ObjectParameter(A.StringTable.GetString(2285), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_MovadianEbtal_Result)(A.StringTable.GetString(2616), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, azshomareParameter, tashomareParameter)
    End Function

    ''' <summary>
    ''' The widest wrapper in the class. It takes the date-time window, six status strings, the
    ''' optional isweb Integer, mabda and a run of search_ strings, and sends them in declaration
    ''' order to the import at index 3655. Any search_ argument left as Nothing reaches the
    ''' procedure as a typed null; what a null or an empty value does to the filtering is decided
    ''' there.
    ''' </summary>
    Public Overridable Function Sp_BarnameListKol(startdate As String, starttime As String, enddate As String, endtime As String, bedooneShomare As String, onlineShodeDarSazman As String, ersalNashodeBeKanoon As String, sabtMovaghat As String, onlinePooyesh As String, onlineMovadian As String, isweb As Nullable(Of Integer), mabda As String, search_RadifBarbariKala As String, search_ShomareBarname As String, search_NameasliKala As String, search_Namekalafarei As String, search_citySender As String, search_nameSender As String, search_FamilySender As String, search_GirandeCityName As String, search_GirandeAddress As String, search_GirandeFamily As String, search_NameDriver1 As String, search_FamilyDriver1 As String, search_CodeMelliDriver1 As String, search_pelakVasile As String, search_hooshmanVasile As String, search_nameBargir As String, search_sahamdarName As String, search_shomarefoolad As String, search_ShomareBaskool As String, search_CodeMelliSend As String, search_GirandeCodeMelli As String, search_MobileDriver1 As String, search_token As String) As ObjectResult(Of Sp_BarnameListKol_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        ' The flag names at 961, 990, 1068 and 1093 are the ones Sp_BarnameListKol_Pooyesh also
        ' uses.
        Dim bedooneShomareParameter As ObjectParameter = If(bedooneShomare IsNot Nothing, New ObjectParameter(A.StringTable.GetString(961), bedooneShomare), New ObjectParameter(A.StringTable.GetString(961), GetType(String)))
        Dim onlineShodeDarSazmanParameter As ObjectParameter = If(onlineShodeDarSazman IsNot Nothing, New ObjectParameter(A.StringTable.GetString(990), onlineShodeDarSazman), New ObjectParameter(A.StringTable.GetString(990), GetType(String)))
        ' Index 2649 here and index 2690 for onlineMovadian are used only by this wrapper.
        Dim ersalNashodeBeKanoonParameter As ObjectParameter = If(ersalNashodeBeKanoon IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2649), ersalNashodeBeKanoon), New ObjectParameter(A.StringTable.GetString(2649), GetType(String)))
        Dim sabtMovaghatParameter As ObjectParameter = If(sabtMovaghat IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1068), sabtMovaghat), New ObjectParameter(A.StringTable.GetString(1068), GetType(String)))
        Dim onlinePooyeshParameter As ObjectParameter = If(onlinePooyesh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1093), onlinePooyesh), New ObjectParameter(A.StringTable.GetString(1093), GetType(String)))
        Dim onlineMovadianParameter As ObjectParameter = If(onlineMovadian IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2690), onlineMovadian), New ObjectParameter(A.StringTable.GetString(2690), GetType(String)))
        ' isweb is the only non-string argument here. It keeps its Integer type even when empty,
        ' as in the other isweb wrappers.
        Dim iswebParameter As ObjectParameter = If(isweb.HasValue, New ObjectParameter(A.StringTable.GetString(1400), isweb), New ObjectParameter(A.StringTable.GetString(1400), GetType(Integer)))
        ' mabda uses the name at index 2719, which no other wrapper sends.
        Dim mabdaParameter As ObjectParameter = If(mabda IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2719), mabda), New ObjectParameter(A.StringTable.GetString(2719), GetType(String)))
        ' From here on, each parameter name comes from its own index, and each of those indexes is
        ' used only in this wrapper. Adding a search field means adding a parameter line here, an
        ' argument in the signature and an entry in the call below.
        Dim search_RadifBarbariKalaParameter As ObjectParameter = If(search_RadifBarbariKala IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2730), search_RadifBarbariKala), New ObjectParameter(A.StringTable.GetString(2730), GetType(String)))
        Dim search_ShomareBarnameParameter As ObjectParameter = If(search_ShomareBarname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2777), search_ShomareBarname), New ObjectParameter(A.StringTable.GetString(2777), GetType(String)))
        Dim search_NameasliKalaParameter As ObjectParameter = If(search_NameasliKala IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2820), search_NameasliKala), New ObjectParameter(A.StringTable.GetString(2820), GetType(String)))
        Dim search_NamekalafareiParameter As ObjectParameter = If(search_Namekalafarei IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2859), search_Namekalafarei), New ObjectParameter(A.StringTable.GetString(2859), GetType(String)))
        Dim search_citySenderParameter As ObjectParameter = If(search_citySender IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2900), search_citySender), New ObjectParameter(A.StringTable.GetString(2900), GetType(String)))
        Dim search_nameSenderParameter As ObjectParameter = If(search_nameSender IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2935), search_nameSender), New ObjectParameter(A.StringTable.GetString(2935), GetType(String)))
        Dim search_FamilySenderParameter As ObjectParameter = If(search_FamilySender IsNot Nothing, New ObjectParameter(A.StringTable.GetString(2970), search_FamilySender), New ObjectParameter(A.StringTable.GetString(2970), GetType(String)))
        Dim search_GirandeCityNameParameter As ObjectParameter = If(search_GirandeCityName IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3009), search_GirandeCityName), New ObjectParameter(A.StringTable.GetString(3009), GetType(String)))
        Dim search_GirandeAddressParameter As ObjectParameter = If(search_GirandeAddress IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3054), search_GirandeAddress), New ObjectParameter(A.StringTable.GetString(3054), GetType(String)))
        Dim search_GirandeFamilyParameter As ObjectParameter = If(search_GirandeFamily IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3097), search_GirandeFamily), New ObjectParameter(A.StringTable.GetString(3097), GetType(String)))
        Dim search_NameDriver1Parameter As ObjectParameter = If(search_NameDriver1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3138), search_NameDriver1), New ObjectParameter(A.StringTable.GetString(3138), GetType(String)))
        Dim search_FamilyDriver1Parameter As ObjectParameter = If(search_FamilyDriver1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3175), search_FamilyDriver1), New ObjectParameter(A.StringTable.GetString(3175), GetType(String)))
        Dim search_CodeMelliDriver1Parameter As ObjectParameter = If(search_CodeMelliDriver1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3216), search_CodeMelliDriver1), New ObjectParameter(A.StringTable.GetString(3216), GetType(String)))
        Dim search_pelakVasileParameter As ObjectParameter = If(search_pelakVasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3263), search_pelakVasile), New ObjectParameter(A.StringTable.GetString(3263), GetType(String)))
        Dim search_hooshmanVasileParameter As ObjectParameter = If(search_hooshmanVasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3300), search_hooshmanVasile), New ObjectParameter(A.StringTable.GetString(3300), GetType(String)))
        Dim search_nameBargirParameter As ObjectParameter = If(search_nameBargir IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3343), search_nameBargir), New ObjectParameter(A.StringTable.GetString(3343), GetType(String)))
        Dim search_sahamdarNameParameter As ObjectParameter = If(search_sahamdarName IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3378), search_sahamdarName), New ObjectParameter(A.StringTable.GetString(3378), GetType(String)))
        Dim search_shomarefooladParameter As ObjectParameter = If(search_shomarefoolad IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3417), search_shomarefoolad), New ObjectParameter(A.StringTable.GetString(3417), GetType(String)))
        Dim search_ShomareBaskoolParameter As ObjectParameter = If(search_ShomareBaskool IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3458), search_ShomareBaskool), New ObjectParameter(A.StringTable.GetString(3458), GetType(String)))
        Dim search_CodeMelliSendParameter As ObjectParameter = If(search_CodeMelliSend IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3501), search_CodeMelliSend), New ObjectParameter(A.StringTable.GetString(3501), GetType(String)))
        Dim search_GirandeCodeMelliParameter As ObjectParameter = If(search_GirandeCodeMelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3542), search_GirandeCodeMelli), New ObjectParameter(A.StringTable.GetString(3542), GetType(String)))
        Dim search_MobileDriver1Parameter As ObjectParameter = If(search_MobileDriver1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3589), search_MobileDriver1), New ObjectParameter(A.StringTable.GetString(3589), GetType(String)))
        ' search_token is a plain string like the other search fields, sent under index 3630.
        Dim search_tokenParameter As ObjectParameter = If(search_token IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3630), search_token), New ObjectParameter(A.StringTable.GetString(3630), GetType(String)))

        ' The call lists all thirty-five parameters. A parameter built above but missing from this
        ' list is never sent, even though the method still accepts its argument.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_BarnameListKol_Result)(A.StringTable.GetString(3655), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, bedooneShomareParameter, onlineShodeDarSazmanParameter, ersalNashodeBeKanoonParameter, sabtMovaghatParameter, onlinePooyeshParameter, onlineMovadianParameter, iswebParameter, mabdaParameter, search_RadifBarbariKalaParameter, search_ShomareBarnameParameter, search_NameasliKalaParameter, search_NamekalafareiParameter, search_citySenderParameter, search_nameSenderParameter, search_FamilySenderParameter, search_GirandeCityNameParameter, search_GirandeAddressParameter, search_GirandeFamilyParameter, search_NameDriver1Parameter, search_FamilyDriver1Parameter, search_CodeMelliDriver1Parameter, search_pelakVasileParameter, search_hooshmanVasileParameter, search_nameBargirParameter, search_sahamdarNameParameter, search_shomarefooladParameter, search_ShomareBaskoolParameter, search_CodeMelliSendParameter, search_GirandeCodeMelliParameter, search_MobileDriver1Parameter, search_tokenParameter)
    End Function

    ''' <summary>
    ''' Takes the date-time window plus one string under the index-3690 name, and returns
    ''' Sp_listbime_Result rows from the import at index 3737.
    ''' </summary>
    Public Overridable Function Sp_listbime(startdate As String, starttime As String, enddate As String, endtime As String, shomareGharardadBimegar As String) As ObjectResult(Of Sp_listbime_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim shomareGharardadBimegarParameter As ObjectParameter = If(shomareGharardadBimegar IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3690), shomareGharardadBimegar), New ObjectParameter(A.StringTable.GetString(3690), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_listbime_Result)(A.StringTable.GetString(3737), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, shomareGharardadBimegarParameter)
    End Function

    ''' <summary>
    ''' Takes only the four date-time strings, under the shared names, and returns
    ''' Sp_barnamehBatele_Result rows from the import at index 3760. Nothing stops starttime from
    ''' being passed without startdate, because each argument is converted on its own.
    ''' </summary>
    Public Overridable Function Sp_barnamehBatele(startdate As String, starttime As String, enddate As String, endtime As String) As ObjectResult(Of Sp_barnamehBatele_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_barnamehBatele_Result)(A.StringTable.GetString(3760), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter)
    End Function

    ''' <summary>
    ''' Takes the date-time window plus seven txt-prefixed strings. Their names, indexes 3795 to
    ''' 3977, are used by no other wrapper, even where a similar argument elsewhere, such as
    ''' hooshmandriver in Sp_MaliVazni, uses a different name.
    ''' </summary>
    Public Overridable Function Sp_kholasemali(startdate As String, starttime As String, enddate As String, endtime As String, txtsendname As String, txtsendfamily As String, txthooshmandriver As String, txtcodemellidriver As String, txtpelakvasile As String, txtserialvasile As String, txtsahamdar As String) As ObjectResult(Of Sp_kholasemali_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim txtsendnameParameter As ObjectParameter = If(txtsendname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3795), txtsendname), New ObjectParameter(A.StringTable.GetString(3795), GetType(String)))
        Dim txtsendfamilyParameter As ObjectParameter = If(txtsendfamily IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3818), txtsendfamily), New ObjectParameter(A.StringTable.GetString(3818), GetType(String)))
        Dim txthooshmandriverParameter As ObjectParameter = If(txthooshmandriver IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3845), txthooshmandriver), New ObjectParameter(A.StringTable.GetString(3845), GetType(String)))
        Dim txtcodemellidriverParameter As ObjectParameter = If(txtcodemellidriver IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3880), txtcodemellidriver), New ObjectParameter(A.StringTable.GetString(3880), GetType(String)))
        Dim txtpelakvasileParameter As ObjectParameter = If(txtpelakvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3917), txtpelakvasile), New ObjectParameter(A.StringTable.GetString(3917), GetType(String)))
        Dim txtserialvasileParameter As ObjectParameter = If(txtserialvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3946), txtserialvasile), New ObjectParameter(A.StringTable.GetString(3946), GetType(String)))
        Dim txtsahamdarParameter As ObjectParameter = If(txtsahamdar IsNot Nothing, New ObjectParameter(A.StringTable.GetString(3977), txtsahamdar), New ObjectParameter(A.StringTable.GetString(3977), GetType(String)))

        ' Eleven parameters go to the import at index 4000, and the rows are
        ' Sp_kholasemali_Result.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_kholasemali_Result)(A.StringTable.GetString(4000), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, txtsendnameParameter, txtsendfamilyParameter, txthooshmandriverParameter, txtcodemellidriverParameter, txtpelakvasileParameter, txtserialvasileParameter, txtsahamdarParameter)
    End Function

    ''' <summary>
    ''' Each result element is a nullable Integer, which is Nothing when the procedure returns a
    ''' null in that row, so callers must test HasValue before using the value.
    ''' </summary>
    Public Overridable Function Sp_movadianClose(startdate As String, enddate As String) As ObjectResult(Of Nullable(Of Integer))
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))

        ' The date-only window goes under indexes 258 and 296 to the import at index 4029.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))(A.StringTable.GetString(4029), startdateParameter, enddateParameter)
    End Function

    ''' <summary>
    ''' Takes the date-time window plus one string under the index-4062 name, and returns
    ''' Sp_el_havale_Result rows from the import at index 4107.
    ''' </summary>
    Public Overridable Function Sp_el_havale(startdate As String, starttime As String, enddate As String, endtime As String, fieldCodeRahgiriHavale As String) As ObjectResult(Of Sp_el_havale_Result)
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim fieldCodeRahgiriHavaleParameter As ObjectParameter = If(fieldCodeRahgiriHavale IsNot Nothing, New ObjectParameter(A.StringTable.GetString(4062), fieldCodeRahgiriHavale), New ObjectParameter(A.StringTable.GetString(4062), GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_el_havale_Result)(A.StringTable.GetString(4107), startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, fieldCodeRahgiriHavaleParameter)
    End Function

    ''' <summary>
    ''' Takes every argument of Sp_MaliVazni under the same name indexes and in the same order, then
    ''' adds shenasesender and shenasereciver at indexes 4132 and 4159. The rows come back as
    ''' Sp_digitalPrint_Result from the import at index 4188.
    ''' </summary>
    Public Overridable Function Sp_digitalPrint(idbarname As String, startdate As String, starttime As String, enddate As String, endtime As String, sh1 As String, sh2 As String, sendname As String, sendfamily As String, hooshmandriver As String, codemelli As String, pelakvasile As String, serialvasile As String, bargir As String, sendnamegirande As String, sendfamilygirande As String, shahrmaghsad As String, sahamdar As String, azshahr As String, outOfOstan As String, kalaasli As String, kalaFari As String, shomareSefaresh As String, shomareDastoor As String, shenasesender As String, shenasereciver As String) As ObjectResult(Of Sp_digitalPrint_Result)
        Dim idbarnameParameter As ObjectParameter = If(idbarname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1545), idbarname), New ObjectParameter(A.StringTable.GetString(1545), GetType(String)))
        Dim startdateParameter As ObjectParameter = If(startdate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(258), startdate), New ObjectParameter(A.StringTable.GetString(258), GetType(String)))
        Dim starttimeParameter As ObjectParameter = If(starttime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(277), starttime), New ObjectParameter(A.StringTable.GetString(277), GetType(String)))
        Dim enddateParameter As ObjectParameter = If(enddate IsNot Nothing, New ObjectParameter(A.StringTable.GetString(296), enddate), New ObjectParameter(A.StringTable.GetString(296), GetType(String)))
        Dim endtimeParameter As ObjectParameter = If(endtime IsNot Nothing, New ObjectParameter(A.StringTable.GetString(311), endtime), New ObjectParameter(A.StringTable.GetString(311), GetType(String)))
        Dim sh1Parameter As ObjectParameter = If(sh1 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1564), sh1), New ObjectParameter(A.StringTable.GetString(1564), GetType(String)))
        Dim sh2Parameter As ObjectParameter = If(sh2 IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1571), sh2), New ObjectParameter(A.StringTable.GetString(1571), GetType(String)))
        Dim sendnameParameter As ObjectParameter = If(sendname IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1578), sendname), New ObjectParameter(A.StringTable.GetString(1578), GetType(String)))
        Dim sendfamilyParameter As ObjectParameter = If(sendfamily IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1595), sendfamily), New ObjectParameter(A.StringTable.GetString(1595), GetType(String)))
        Dim hooshmandriverParameter As ObjectParameter = If(hooshmandriver IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1616), hooshmandriver), New ObjectParameter(A.StringTable.GetString(1616), GetType(String)))
        Dim codemelliParameter As ObjectParameter = If(codemelli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1645), codemelli), New ObjectParameter(A.StringTable.GetString(1645), GetType(String)))
        Dim pelakvasileParameter As ObjectParameter = If(pelakvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1664), pelakvasile), New ObjectParameter(A.StringTable.GetString(1664), GetType(String)))
        Dim serialvasileParameter As ObjectParameter = If(serialvasile IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1687), serialvasile), New ObjectParameter(A.StringTable.GetString(1687), GetType(String)))
        Dim bargirParameter As ObjectParameter = If(bargir IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1712), bargir), New ObjectParameter(A.StringTable.GetString(1712), GetType(String)))
        Dim sendnamegirandeParameter As ObjectParameter = If(sendnamegirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1725), sendnamegirande), New ObjectParameter(A.StringTable.GetString(1725), GetType(String)))
        Dim sendfamilygirandeParameter As ObjectParameter = If(sendfamilygirande IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1756), sendfamilygirande), New ObjectParameter(A.StringTable.GetString(1756), GetType(String)))
        Dim shahrmaghsadParameter As ObjectParameter = If(shahrmaghsad IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1791), shahrmaghsad), New ObjectParameter(A.StringTable.GetString(1791), GetType(String)))
        Dim sahamdarParameter As ObjectParameter = If(sahamdar IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1816), sahamdar), New ObjectParameter(A.StringTable.GetString(1816), GetType(String)))
        Dim azshahrParameter As ObjectParameter = If(azshahr IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1833), azshahr), New ObjectParameter(A.StringTable.GetString(1833), GetType(String)))
        Dim outOfOstanParameter As ObjectParameter = If(outOfOstan IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1848), outOfOstan), New ObjectParameter(A.StringTable.GetString(1848), GetType(String)))
        Dim kalaasliParameter As ObjectParameter = If(kalaasli IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1869), kalaasli), New ObjectParameter(A.StringTable.GetString(1869), GetType(String)))
        Dim kalaFariParameter As ObjectParameter = If(kalaFari IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1886), kalaFari), New ObjectParameter(A.StringTable.GetString(1886), GetType(String)))
        Dim shomareSefareshParameter As ObjectParameter = If(shomareSefaresh IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1903), shomareSefaresh), New ObjectParameter(A.StringTable.GetString(1903), GetType(String)))
        Dim shomareDastoorParameter As ObjectParameter = If(shomareDastoor IsNot Nothing, New ObjectParameter(A.StringTable.GetString(1934), shomareDastoor), New ObjectParameter(A.StringTable.GetString(1934), GetType(String)))
        ' These two are the only parameters this wrapper adds to the Sp_MaliVazni list. They also
        ' come last in the call below, after shomareDastoor.
        Dim shenaseSenderParameter As ObjectParameter = If(shenasesender IsNot Nothing, New ObjectParameter(A.StringTable.GetString(4132), shenasesender), New ObjectParameter(A.StringTable.GetString(4132), GetType(String)))
        Dim shenasereciverParameter As ObjectParameter = If(shenasereciver IsNot Nothing, New ObjectParameter(A.StringTable.GetString(4159), shenasereciver), New ObjectParameter(A.StringTable.GetString(4159), GetType(String)))

        ' Twenty-six parameters are sent in declaration order, and the last two are the ones
        ' Sp_MaliVazni does not send.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Sp_digitalPrint_Result)(A.StringTable.GetString(4188), idbarnameParameter, startdateParameter, starttimeParameter, enddateParameter, endtimeParameter, sh1Parameter, sh2Parameter, sendnameParameter, sendfamilyParameter, hooshmandriverParameter, codemelliParameter, pelakvasileParameter, serialvasileParameter, bargirParameter, sendnamegirandeParameter, sendfamilygirandeParameter, shahrmaghsadParameter, sahamdarParameter, azshahrParameter, outOfOstanParameter, kalaasliParameter, kalaFariParameter, shomareSefareshParameter, shomareDastoorParameter, shenaseSenderParameter, shenasereciverParameter)
    End Function

End Class
