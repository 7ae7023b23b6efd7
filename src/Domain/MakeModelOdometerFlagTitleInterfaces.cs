/*
 * Declares the settable property contracts for the title domain: make, model and odometer flag
 * share the ID, Code, Name and nullable Active shape of the other lookup records, ITitle holds a
 * whole title as one flat record, and ITitleLien describes a lien attached to a title through
 * TitleID. The interfaces carry no methods, so all behavior, defaults and checks between related
 * members belong to implementing classes. Several namespace blocks reopen the same namespace, so
 * every interface lands in ZENRATOR.Titles.Domain.
 */
namespace ZENRATOR.Titles.Domain
{
    /// <summary>
    /// Interface for an automaker
    /// </summary>
    public interface IMake
    {
        int ID { get; set; }
        string Code { get; set; }
        string Name { get; set; }
        /// <summary>
        /// Nullable, so an implementer may report true, false or no value at all; nothing here
        /// picks a default.
        /// </summary>
        bool? Active { get; set; }
    }
}

namespace ZENRATOR.Titles.Domain
{
    /// <summary>
    /// Interface for the model of a vehicle
    /// </summary>
    public interface IModel
    {
        int ID { get; set; }
        string Code { get; set; }
        string Name { get; set; }
        bool? Active { get; set; }
    }
}

namespace ZENRATOR.Titles.Domain
{
    /// <summary>
    /// Interface for an odometer flag
    /// </summary>
    public interface IOdometerFlag
    {
        int ID { get; set; }
        string Code { get; set; }
        string Name { get; set; }
        bool? Active { get; set; }

    }
}

namespace ZENRATOR.Titles.Domain
{
    using System;

    /// <summary>
    /// Interface for a title
    /// </summary>
    public interface ITitle
    {

        int ID { get; set; }
        string Number { get; set; }
        string TypeCode { get; set; }
        DateTime? IssueDate { get; set; }
        /// <summary>
        /// Colors and makes are held as plain strings in two slots each rather than IColor or IMake
        /// references, so linking them to lookup codes is up to calling code.
        /// </summary>
        string Color1 { get; set; }
        string Color2 { get; set; }
        string Make1 { get; set; }
        string Make2 { get; set; }
        int? Year { get; set; }
        string Body { get; set; }
        string Model { get; set; }
        string VIN { get; set; }
        bool? IsNew { get; set; }
        decimal? FactoryPrice { get; set; }
        DateTime? PurchaseDate { get; set; }
        string State { get; set; }
        string Country { get; set; }
        string PriorTitleNumber { get; set; }
        int? OdometerRead { get; set; }
        /// <summary>
        /// A string rather than an IOdometerFlag reference.
        /// </summary>
        string OdometerFlag { get; set; }
        bool? DamageDisclose { get; set; }
        string SalesTaxNumber { get; set; }

        /// <summary>
        /// The fee charged
        /// </summary>
        /// <returns>Nullable(Of Decimal)</returns>
        decimal? Fee { get; set; }

        string Branded { get; set; }
        bool? VinInspect { get; set; }
        bool? JTWROS { get; set; }
        string Notes1 { get; set; }
        string Notes2 { get; set; }
        string Notes3 { get; set; }
        /// <summary>
        /// Status is tracked as groups of nullable flag and timestamp, such as Released with
        /// ReleasedDateTime; the interface does not require the timestamp to be set when the flag
        /// is true.
        /// </summary>
        bool? Released { get; set; }
        DateTime? ReleasedDateTime { get; set; }
        int? Weight { get; set; }
        bool? Cancelled { get; set; }
        DateTime? CancelledDateTime { get; set; }
        string CancelledDescription { get; set; }
        DateTime? EnteredDateTime { get; set; }
        bool? Paid { get; set; }
        DateTime? PaidDateTime { get; set; }
        int? PaidBy { get; set; }
        string RefundFlag { get; set; }
        int? ReceiptID { get; set; }
        string DuplicateNumber { get; set; }
        string InLieuOfNumber { get; set; }
        /// <summary>
        /// Four fixed numbered slots, like Line1 to Line4 of a lien, with no collection type.
        /// </summary>
        string Trust1 { get; set; }
        string Trust2 { get; set; }
        string Trust3 { get; set; }
        string Trust4 { get; set; }
        /// <summary>
        /// BrandCode is an int?, while IBrand.Code is a string, so matching a title to a brand
        /// record needs a conversion.
        /// </summary>
        string BrandAlpha { get; set; }
        int? BrandCode { get; set; }
        string Comments1 { get; set; }
        string Comments2 { get; set; }
        string Comments3 { get; set; }
        string GUIComments { get; set; }
        int? DocID { get; set; }
        string ReturnToName { get; set; }
        string ReturnToAddress1 { get; set; }
        string ReturnToAddress2 { get; set; }
        string ReturnToAddress3 { get; set; }
        string ReturnToCity { get; set; }
        string ReturnToState { get; set; }
        string ReturnToZip { get; set; }
        /// <summary>
        /// Only the return-to address has a separate ZIP extension slot; owner and seller addresses
        /// keep a single Zip string.
        /// </summary>
        string ReturnToZipPlus { get; set; }
        string ReturnToPhone { get; set; }
        bool? ReturnedByMail { get; set; }
        bool? ReturnedInPerson { get; set; }
        string VesselType { get; set; }
        string HullType { get; set; }
        string PropType { get; set; }
        string EngineType { get; set; }
        string PhoneNumber { get; set; }
        string OwnerName { get; set; }
        string OwnerName2 { get; set; }
        string OwnerAddr1 { get; set; }
        string OwnerAddr2 { get; set; }
        string OwnerCity { get; set; }
        string OwnerState { get; set; }
        string OwnerZip { get; set; }
        string SellerName { get; set; }
        string SellerAddr1 { get; set; }
        string SellerAddr2 { get; set; }
        string SellerCity { get; set; }
        string SellerState { get; set; }
        string SellerZip { get; set; }

    }
}

namespace ZENRATOR.Titles.Domain
{
    using System;

    /// <summary>
    /// Interface for a title lien
    /// </summary>
    public interface ITitleLien
    {

        /// <summary>
        /// ID of the title LIEN object
        /// </summary>
        /// <returns>Integer</returns>
        int ID { get; set; }
        /// <summary>
        /// Same members and types as ILien except the release time is named ReleasedOn rather than
        /// ReleaseDateTime, and the two interfaces share no base, so copying between them needs a
        /// mapping.
        /// </summary>
        int TitleID { get; set; }
        string Number { get; set; }
        string Line1 { get; set; }
        string Line2 { get; set; }
        string Line3 { get; set; }
        string Line4 { get; set; }
        bool? Released { get; set; }
        DateTime? ReleasedOn { get; set; }
        string Notes { get; set; }
        int? DocID { get; set; }

    }
}
