using System;

namespace WelreNia.Json
{
    /// <summary>
    /// A received invoice as listed by the DocEasy API (api/DocumentoPassivo). PathFile is not part of
    /// the reply: the gateway sets it to the local copy after downloading the file.
    /// </summary>
    public class DocumentoPassivoApiModel
    {
        /// <summary>
        /// Identificativo del record
        /// </summary>
        public int ID { get; set; }
        /// <summary>
        /// Identificativo SdI della fattura ricevuta
        /// </summary>
        public string IdentificativoSdI { get; set; }
        /// <summary>
        /// Data di ricezione della fattura
        /// </summary>
        public DateTime DataRicezione { get; set; }
        /// <summary>
        /// Nome del file originale
        /// </summary>
        public string NomeFile { get; set; }
        /// <summary>
        /// Percorso locale del file scaricato
        /// </summary>
        public string PathFile { get; set; }
    }

    /// <summary>
    /// Request body of api/LibroFiscale: a fiscal register with its type and period.
    /// </summary>
    public class LibroFiscaleApiModel
    {
        public string Tipo { get; set; }
        public DateTime PeriodoDal { get; set; }
        public DateTime PeriodoAl { get; set; }
        public string NomeFile { get; set; }
        /// <summary>
        /// Contenuto del file in base64
        /// </summary>
        public string Documento { get; set; }
    }

    /// <summary>
    /// Request body of api/LUL: a payroll book entry with the employee and the period.
    /// </summary>
    public class LULApiModel
    {
        public string CodiceFiscaleDipendente { get; set; }
        public string CognomeDipendente { get; set; }
        public string NomeDipendente { get; set; }
        public DateTime PeriodoDal { get; set; }
        public DateTime PeriodoAl { get; set; }
        public string NomeFile { get; set; }
        /// <summary>
        /// Contenuto del file in base64
        /// </summary>
        public string Documento { get; set; }
    }
}

namespace WelreNia.Archiva
{
    /// <summary>
    /// Metadata file of a received invoice on the ARCHIVA b2b service (api/b2b/filemetadato): the name
    /// of the invoice file as it was received.
    /// </summary>
    public class ArchivaMetadata
    {
        public string NOME_FILE_INPUT { get; set; }
    }
}
