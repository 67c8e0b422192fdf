/*
 * Defines a byte-backed document kind enum, each member tagged with Description text, and an
 * interface tying such a kind to an ID, text and a save call.
 */
using System.Data.SqlClient;
using Converter;
using System.Windows.Forms;
using System.ComponentModel;
using System.Data.Entity.Core.Objects;
using System.Linq.Expressions;

namespace Yonetim
{
    /// <summary>
    /// Explicit values 0 to 3 pin each kind's byte, so reordering the members leaves those values
    /// unchanged.
    /// </summary>
    public enum EvrakTipi : byte
    {
        [Description("Gider")]
        Gider = 0,
        [Description("Döküm")]
        Dokum = 1,
        [Description("Banka")]
        Banka = 2,
        [Description("Fatura")]
        Fatura = 3
    }
    public interface ITanim
    {
        EvrakTipi Tip { get; set; }
        int ID { get; set; }
        string Aciklama { get; set; }
        bool KaydetGuncelle();

    }
}
