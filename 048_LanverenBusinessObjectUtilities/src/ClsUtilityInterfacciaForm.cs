using System;
using System.Windows.Forms;

namespace Lanveren.BusinessObject.Utilities
{
    /// <summary>
    /// Utility per interfaccia tra GUI
    /// </summary>
    public static class ClsUtilityInterfacciaForm
    {
        /// <summary>
        /// Restituisce Istanza della Form se già Aperta
        /// </summary>
        /// <param name="FormType"></param>
        /// <returns></returns>
        public static Form IsFormAlreadyOpen(Type FormType)
        {
            // Only the first open form of exactly this type is returned; subclasses do not match.
            foreach (Form OpenForm in Application.OpenForms)
                if (OpenForm.GetType() == FormType)
                    return OpenForm;

            return null;
        }
        /// <summary>
        /// Eseguo close di un'istanza Form
        /// </summary>
        /// <param name="FormType"></param>
        public static void ClosedForm(Type FormType)
        {
            // Walks backwards because closing a form removes it from OpenForms, which would shift
            // indexes in a forward loop.
            for (int i = Application.OpenForms.Count - 1; i >= 0; i--)
            {
                if (Application.OpenForms[i].GetType() == FormType)
                    Application.OpenForms[i].Close();
            }
        }
    }
}
