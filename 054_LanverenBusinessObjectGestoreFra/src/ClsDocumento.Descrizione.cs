using System;
using MD = Lanveren.Model.DB;
using System.Data.SqlClient;
using Lanveren.BusinessObject.GestoreFramework;

namespace Lanveren.BusinessObject.GestoreFramework

{
    /// <summary>
    /// Per utilizzare le funzionalità di gestione dei documenti con oggetti reference
    /// </summary>
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
    }
}
