namespace TelerikWinFormGriglie
{
    /// <summary>
    /// A lot to sign: its code and description, as frm_DigitaSignLogin.FirmaListaLotti and the SDK hand them over.
    /// </summary>
    public struct structListaLottiGestore
    {
        public int codLotto;
        public string descrLotto;
    }
}
