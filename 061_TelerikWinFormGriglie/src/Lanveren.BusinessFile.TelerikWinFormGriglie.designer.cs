namespace TelerikWinFormGriglie
{
    public class InputBoxResult
    {
        /// <summary>
        /// Return the ok cancel 
        /// </summary>
        public System.Windows.Forms.DialogResult ReturnCode;

        /// <summary>
        /// Return the text of the input box
        /// </summary>
        public string Text;
    }

    
}
