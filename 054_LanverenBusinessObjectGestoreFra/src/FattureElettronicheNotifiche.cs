/*
 * Groups the notification details for one document, identified by category and document ids.
 */
using System.Collections.Generic;

namespace Lanveren.BusinessObject.GestoreFramework
{
    public class FattureElettronicheNotifiche
    {
        public int idCategoria { get; set; }
        public int idDocumento { get; set; }
        public List<FattureElettronicheNotificheDettaglio> Notifiche { get; set; }
    }
}
