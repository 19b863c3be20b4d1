using System.Windows.Forms;

namespace WelnoVik
{
    /// <summary>
    /// Dialog that asks the CPS holder for the card's PIN. CodePin shows the dialog the first time
    /// it is read and returns the code typed, or an empty string when the holder cancels.
    /// </summary>
    public class SaisieCodePorteur : Form
    {
        readonly TextBox txCode = new TextBox();
        string codePin;

        public SaisieCodePorteur()
        {
            Text = "Code porteur CPS";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MinimizeBox = MaximizeBox = false;
            ClientSize = new System.Drawing.Size(260, 100);
            var libelle = new Label { Text = "Code porteur de la carte CPS :", Left = 12, Top = 12, Width = 236 };
            txCode.SetBounds(12, 36, 236, 20);
            txCode.UseSystemPasswordChar = true;
            txCode.MaxLength = 8;
            var ok = new Button { Text = "Valider", DialogResult = DialogResult.OK, Left = 92, Top = 66 };
            var annuler = new Button { Text = "Annuler", DialogResult = DialogResult.Cancel, Left = 173, Top = 66 };
            Controls.AddRange(new Control[] { libelle, txCode, ok, annuler });
            AcceptButton = ok;
            CancelButton = annuler;
        }

        public string CodePin
        {
            get
            {
                if (codePin == null)
                    codePin = ShowDialog() == DialogResult.OK ? txCode.Text : "";
                return codePin;
            }
        }
    }
}
