/*
 * Wraps a Vintasoft processing command and the image it changes, applying either the stored
 * command or a rotation in place on that image.
 */
using Vintasoft.Imaging;
using Vintasoft.Imaging.ImageProcessing.Transforms;
using System.Drawing;

namespace TelerikWinFormGriglie
{
    public class ProcessingCommand
    {
        #region Fields
        Vintasoft.Imaging.ImageProcessing.ProcessingCommandBase _command;
        Vintasoft.Imaging.VintasoftImage _image;
        #endregion

        #region Constructor
        public ProcessingCommand(Vintasoft.Imaging.ImageProcessing.ProcessingCommandBase command, Vintasoft.Imaging.VintasoftImage image)
        {
            _command = command;
            _image = image;
        }
        /// <summary>
        /// Leaves the command unset; only ExecuteRotate supplies one here, so call it before
        /// Execute.
        /// </summary>
        public ProcessingCommand(Vintasoft.Imaging.VintasoftImage image)
        {
            _image = image;
        }
        #endregion

        #region Methods
        public void Execute()
        
        {
            // Any exception is swallowed, so callers get no report of a failed command.
            try { _command.ExecuteInPlace(_image); }
            catch {}

        }

        public void ExecuteRotate(float angle)
        {
            try
            {
                // Replaces the stored command, so a later Execute repeats this same rotation.
                _command = new RotateCommand(angle, Color.Black);
                _command.ExecuteInPlace(_image);
            }
            catch { }

        }

        #endregion
    }
}
