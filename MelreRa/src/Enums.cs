namespace MelreRa
{
	/// <summary>
	/// Result of every operation of the control.
	/// </summary>
	public enum enumEPS_OP_RETVALUE
	{
		EPS_OP_COMUNICAZIONE_NOOK = -1,
		EPS_OP_SUCCESS = 0,
		EPS_OP_NOCOLLEGATE = 1,
		EPS_OP_NOAPERTE = 2,
		EPS_OP_PARAMETRI_NOOK = 3,
		EPS_OP_NO_POS_AVANZATO = 4,
		EPS_OP_MATCH_NOOK = 7,
		EPS_OP_NO_SERVIZIO = 8
	}

	/// <summary>
	/// How the control reaches the printer.
	/// </summary>
	public enum enumEPS_COMM_MODALITY
	{
		COMM_SERIAL = 0,
		COMM_SOCKET = 1,
		COMM_USB = 2
	}

	public enum enumEPS_EUROSETTINGS
	{
		EPS_EUROSET_RICERCA = 0
	}

	/// <summary>
	/// Period of the financial totals read.
	/// </summary>
	public enum enumEPS_PERIODO
	{
		Giornaliero = 1,
		EPS_CXC_GRUPPO_FINANZIARIO = 2
	}
}
