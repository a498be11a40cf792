public class TnetPager
{
	/*DESCRIZIONE FUNZIONI*/
	/*co_inizio_pagina = (P_numero_pagina - 1) * P_dimensione_pagina + 1
	co_fine_pagina = P_numero_pagina * P_dimensione_pagina*/

	// se TUT_prod è di 207 elementi
	// se P_numero_pagina =1 e P_dimensione_pagina = 20 RIGHE_t = 1-20
	// se P_numero_pagina =2 e P_dimensione_pagina = 20 RIGHE_t = 21-40 ..

	/*VEDI PDF_PAGING*/
	/*INTERVALLO VISUALIZZAZIONE RECORD*/

	public static int inizio(int? numeroPagina, int dimensionePagina)
	{
		// A null page number means page 1. Page 2 with size 20 starts at 21.
		return (((numeroPagina ?? 1) - 1) * dimensionePagina + 1);
	}
	public static int fine(int? numeroPagina, int dimensionePagina)
	{
		// Page 2 with size 20 ends at 40, even if fewer rows exist.
		return ((numeroPagina ?? 1) * dimensionePagina);
	}
	public static string DescrizioneIntervallo(int? numeroPagina, int dimensionePagina, int numeroRigheCollection, int totaleRighe)
	{
		// The end uses the rows actually returned: page 11, size 20, 7 rows of 207 shows "Record
		// 201 - 207 di 207".
		return "Record " + inizio(numeroPagina, dimensionePagina) + " - " + (inizio(numeroPagina, dimensionePagina) + numeroRigheCollection - 1) + " di " + totaleRighe;
	}
}
