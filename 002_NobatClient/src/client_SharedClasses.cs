// Types shared by the generated classes in CSharpClient.cs and client_Classes.cs and by elambar's calls.
// JSON names follow the generated classes (C# name with a lower-case first letter).
namespace NobatClient
{
    using System = global::System;

    /// <summary>
    /// The six members are all strings, so identifiers such as NationID and EconomicCode keep
    /// leading zeros and any separators exactly as sent. No member depends on another, and nothing
    /// here builds FullName from Title and Name.
    /// </summary>
    public class PersonInfo
    {
        /// <summary>
        /// Required.Default lets the "id" member be missing from incoming JSON without an error.
        /// NullValueHandling.Ignore leaves it out of written JSON while it is null, and skips a
        /// JSON null when reading. Every property in these classes carries the same two settings.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("id", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Id { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("title", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Title { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("fullName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string FullName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("nationID", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string NationID { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("economicCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string EconomicCode { get; set; }
    }

    /// <summary>
    /// Phone, fax and postal fields are strings, so a value that begins with 0 survives a round
    /// trip unchanged. ProvinceCode/ProvinceName and CityCode/CityName are stored side by side, and
    /// nothing here checks that a code matches its name.
    /// </summary>
    public class AddressInfo
    {
        [Newtonsoft.Json.JsonPropertyAttribute("provinceCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string ProvinceCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("provinceName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string ProvinceName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("postalCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string PostalCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("tel", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Tel { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("mobile", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Mobile { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("fax", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Fax { get; set; }
    }

    /// <summary>
    /// Goods shares the "code" and "name" JSON members with Bar_Goods and adds the two logistic
    /// fields. Reading Goods JSON into Bar_Goods silently drops those extra fields, because unknown
    /// members are ignored by default.
    /// </summary>
    public class Goods
    {
        [Newtonsoft.Json.JsonPropertyAttribute("code", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Code { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }

        /// <summary>
        /// The attribute string, not the C# property name, fixes the wire name. Renaming
        /// LogesticCode in C# keeps the JSON the same, but editing "logesticCode" breaks the match
        /// with the other side.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("logesticCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LogesticCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("logesticDesc", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LogesticDesc { get; set; }
    }

    /// <summary>
    /// Id is a string here, as it is in PackageType and TerminalInfo, so no numeric parsing or
    /// range check happens when these are read.
    /// </summary>
    public class GoodsDescription
    {
        [Newtonsoft.Json.JsonPropertyAttribute("id", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Id { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("description", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Description { get; set; }
    }

    public class PackageType
    {
        [Newtonsoft.Json.JsonPropertyAttribute("id", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Id { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }
    }

    /// <summary>
    /// TerminalInfo is the only class in this file that nests another of them: SalonInfo is read
    /// from and written to a "salonInfo" JSON object.
    /// </summary>
    public class TerminalInfo
    {
        [Newtonsoft.Json.JsonPropertyAttribute("id", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Id { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("code", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Code { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityName { get; set; }

        /// <summary>
        /// When "salonInfo" is missing or null in incoming JSON, this stays null, so callers must
        /// check it before reading SalonInfo.Code or SalonInfo.Name. A null value is also left out
        /// of written JSON rather than sent as an empty object.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("salonInfo", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public SalonInfo SalonInfo { get; set; }
    }

    public class SalonInfo
    {
        [Newtonsoft.Json.JsonPropertyAttribute("code", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Code { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }
    }

    /// <summary>
    /// FirstName, LastName and FullName are independent fields, so an update to one is not
    /// reflected in the others. ExFullName and ExNationalCode are likewise separate values with no
    /// link to FullName or NationalCode in this code.
    /// </summary>
    public class Main_DriverInfo
    {
        [Newtonsoft.Json.JsonPropertyAttribute("smartCard", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string SmartCard { get; set; }

        /// <summary>
        /// The national code is a string, so leading zeros are kept; nothing here checks its length
        /// or digits.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("nationalCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string NationalCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("firstName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string FirstName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("lastName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LastName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("fullName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string FullName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("mobileNr", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string MobileNr { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("exFullName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string ExFullName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("exNationalCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string ExNationalCode { get; set; }
    }

    /// <summary>
    /// The licence plate comes as four separate strings (number, serial, city code, city name), and
    /// nothing here joins them into one plate value.
    /// </summary>
    public class Main_VehicleInfo
    {
        [Newtonsoft.Json.JsonPropertyAttribute("smartCard", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string SmartCard { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("vehicleName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string VehicleName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("licensePlateNr", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LicensePlateNr { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("licensePlateSerial", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LicensePlateSerial { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("licensePlateCityCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LicensePlateCityCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("licensePlateCityName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LicensePlateCityName { get; set; }

        /// <summary>
        /// This is the only numeric member of the class. Being nullable, an absent or null
        /// "loaderTypeCode" reads as null rather than 0, and a null value is omitted when writing.
        /// A present value must fit in a 64-bit signed integer.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("loaderTypeCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public long? LoaderTypeCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("loaderTypeName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LoaderTypeName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("loaderTypeGroup", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string LoaderTypeGroup { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("propertyStatus", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string PropertyStatus { get; set; }
    }

    public class Bar_Goods
    {
        [Newtonsoft.Json.JsonPropertyAttribute("code", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Code { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("name", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Name { get; set; }
    }

    /// <summary>
    /// Storage and location details are plain strings. CityCode and CityName mirror the pair in
    /// AddressInfo, but these classes share no base type, so a value has to be copied field by
    /// field.
    /// </summary>
    public class Bar_LadingInfo
    {
        /// <summary>
        /// Nullable, so a missing date reads as null rather than DateTimeOffset.MinValue. Under
        /// Newtonsoft's default settings it is written as an ISO 8601 string that keeps its offset.
        /// </summary>
        [Newtonsoft.Json.JsonPropertyAttribute("ladingDate", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public System.DateTimeOffset? LadingDate { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("storageType", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string StorageType { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("storageCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string StorageCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("storageName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string StorageName { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("address", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string Address { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityCode { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("cityName", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string CityName { get; set; }
    }

    public class ProductOwnerInfo
    {
    }

    public class ShipmentContractInfo
    {
    }

    public class LadingLocationInfo
    {
    }

    public class CustomsInfo
    {
    }

    public class InsuranceContractInfo
    {
    }

    public class SteelInfo
    {
    }

    /// <summary>
    /// Both bounds are strings, so this class does no date parsing or ordering check. Whatever text
    /// the caller sets is sent as is, and a bound left null is omitted from the JSON entirely.
    /// </summary>
    public class ONewSearch_VM
    {
        [Newtonsoft.Json.JsonPropertyAttribute("fromDate", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string FromDate { get; set; }

        [Newtonsoft.Json.JsonPropertyAttribute("toDate", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string ToDate { get; set; }
    }

    /// <summary>
    /// LicenseNr is nullable. An unset value stays null and is left out of the JSON, while an
    /// explicit 0 is sent as 0, so the two are different on the wire.
    /// </summary>
    public class SetDolBol_VM
    {
        [Newtonsoft.Json.JsonPropertyAttribute("licenseNr", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public long? LicenseNr { get; set; }
    }

    /// <summary>
    /// TraceCode is read as a string, and it stays null when the response has no "traceCode"
    /// member.
    /// </summary>
    public class SetBol_Resp_VM
    {
        [Newtonsoft.Json.JsonPropertyAttribute("traceCode", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public string TraceCode { get; set; }
    }

    /// <summary>
    /// The licence number is a nullable long with the same JSON name as in SetDolBol_VM, so the
    /// same JSON text binds to either class. The two types are still separate and cannot be
    /// assigned to each other.
    /// </summary>
    public class LicenseCompanyMain_VM
    {
        [Newtonsoft.Json.JsonPropertyAttribute("licenseNr", Required = Newtonsoft.Json.Required.Default, NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore)]
        public long? LicenseNr { get; set; }
    }

    public class Result_VM
    {
    }

    /// <summary>
    /// No StringEnumConverter is applied, so under Newtonsoft's default settings these members are
    /// written and read as integers. default(NobatStatus) is Returned, which means an enum field
    /// that was never assigned reads as Returned.
    /// </summary>
    public enum NobatStatus
    {
        /// <summary>
        /// Implicitly 0, because no explicit values are given.
        /// </summary>
        Returned,
        /// <summary>
        /// Implicitly 1, taken from its position after Returned. Inserting a member above it would
        /// change the number sent for this status.
        /// </summary>
        Panding,
        /// <summary>
        /// Implicitly 2. New members should be added after this one so that the integers already in
        /// use keep their meaning.
        /// </summary>
        Canceled,
    }

    public enum OrderSalonType
    {
    }

    public enum BillOfLadingStatus
    {
    }
}
