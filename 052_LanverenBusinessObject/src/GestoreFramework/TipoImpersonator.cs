/*
 * Defines a four-way choice: none, all, source or destination.
 */
using System.Data.OleDb;
using System.Windows.Forms;
using Lanveren.BusinessObject.Utilities.Utility;
using System.Web.Services;
using System.Net.Security;
using System.Runtime.CompilerServices;
using Microsoft.Win32;
using System.Web.Services.Description;
using System.Xml.Serialization;
using Telerik.WinControls.Primitives;
using Lanveren.BusinessObject.GestoreFramework.Properties;
using Lanveren.BusinessObject.GestoreFramework.WS;

namespace Lanveren.BusinessObject.GestoreFramework;

public enum TipoImpersonator
{
    /// <summary>
    /// As member 0, Nessuno is the default of an unset field of this type.
    /// </summary>
    Nessuno,
    Tutto,
    Origine,
    Destinazione
}
