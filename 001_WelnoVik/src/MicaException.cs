using System;

namespace WelnoVik
{
    /// <summary>
    /// Exception générée sur les fonctions de la DLL MICA.
    /// </summary>
    public class MicaException : Exception
    {
        private string erreur;

        public MicaException(string contexte, ushort rc)
        {
            // The return code is shown as four uppercase hex digits. Example: rc 255 gives "00FF".
            erreur = String.Format("Erreur {0} : {1:X4}", contexte, rc);
        }

        public MicaException(string message)
        {
            erreur = message;
        }

        public override string ToString()
        {
            return erreur;
        }
    }
}
