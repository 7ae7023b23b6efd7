/*
 * Declares settable property contracts: brand and color are lookup records with an integer ID,
 * Code, Name and nullable Active flag, and the lien record links to a title through TitleID and
 * holds its text as four numbered lines.
 */
namespace ZENRATOR.Titles.Domain
{
    using System;

    /// <summary>
    /// Interface defining a brand
    /// </summary>
    public interface IBrand
    {
        int ID { get; set; }
        /// <summary>
        /// Alpha is an extra string beside Code; IColor has no such member.
        /// </summary>
        string Alpha { get; set; }
        string Code { get; set; }
        string Name { get; set; }
        bool? Active { get; set; }
    }

    /// <summary>
    /// Interface describing a color
    /// </summary>
    public interface IColor
    {
        int ID { get; set; }
        string Code { get; set; }
        string Name { get; set; }
        bool? Active { get; set; }
    }

    /// <summary>
    /// Interface representing a Lienholder
    /// </summary>
    public interface ILien
    {
        int ID { get; set; }
        int TitleID { get; set; }
        string Number { get; set; }
        string Line1 { get; set; }
        string Line2 { get; set; }
        string Line3 { get; set; }
        string Line4 { get; set; }
        bool? Released { get; set; }
        DateTime? ReleaseDateTime { get; set; }
        string Notes { get; set; }
        int? DocID { get; set; }
    }
}
