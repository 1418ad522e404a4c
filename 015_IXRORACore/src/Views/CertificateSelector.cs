/*
 * A fixed-size dialog built in code. On Load it reads the certificates of the given store and
 * location once, then stacks one bordered card per certificate in a scrolling panel. Clicking a
 * card or one of its labels highlights it and stores its index in SelectedPanel. OK copies the
 * certificate at that index into Certificate and closes, and Cancel closes after a confirmation.
 * Card names and StoreCertificates indexes must stay in step, because OK resolves the choice only
 * through that number.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Windows.Forms;

namespace IXRORA.Core.Views
{
    /// <summary>
    /// Lets the user pick a certificate of an X509 store (as 002's TORRAVO.Utils.CertificateSelector):
    /// one card per certificate with its name, issuer and validity; Certificate stays null when the
    /// dialog is left without a choice.
    /// </summary>
    public class CertificateSelector : Form
    {
        private readonly StoreName _storeName;
        private readonly StoreLocation _storeLocation;
        private readonly Panel pnlCertificateContainer;
        private readonly Button btnOK;
        private readonly Button btnCancel;

        /// <summary>
        /// Filled once by LoadCertificates; the cards and OK both index into it.
        /// </summary>
        private X509Certificate2Collection StoreCertificates { get; set; }
        /// <summary>
        /// The index of the highlighted card, null until the first click.
        /// </summary>
        private int? SelectedPanel { get; set; }

        public X509Certificate2 Certificate { get; private set; }

        public CertificateSelector(StoreName storeName, StoreLocation storeLocation)
        {
            _storeName = storeName;
            _storeLocation = storeLocation;

            pnlCertificateContainer = new Panel { AutoScroll = true, Location = new Point(0, 12), Size = new Size(373, 208), Name = "pnlCertificateContainer" };
            btnOK = new Button { Location = new Point(205, 226), Size = new Size(75, 23), Text = "OK", Name = "btnOK" };
            btnCancel = new Button { Location = new Point(286, 226), Size = new Size(75, 23), Text = "Cancelar", Name = "btnCancel" };
            btnOK.Click += btnOK_Click;
            btnCancel.Click += btnCancel_Click;

            ClientSize = new Size(373, 258);
            Controls.Add(btnCancel);
            Controls.Add(btnOK);
            Controls.Add(pnlCertificateContainer);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            Text = "Selecione Certificado Digital";

            // Load runs when the dialog is first shown, so the store is read then and not at
            // construction.
            Load += (sender, e) =>
            {
                LoadCertificates();
                ShowCertificates();
            };
            // Activate brings the dialog to the front once it appears.
            Shown += (sender, e) => Activate();
        }

        private void LoadCertificates()
        {
            var store = new X509Store(_storeName, _storeLocation);
            // MaxAllowed opens the store with the highest access the current user holds; the
            // collection is taken before Close and used after it.
            store.Open(OpenFlags.MaxAllowed);
            StoreCertificates = store.Certificates;
            store.Close();
        }

        private void ShowCertificates()
        {
            // Cards sit 70 px apart; past three a scrollbar takes room from their width.
            int widthPanel = StoreCertificates.Count > 3 ? 349 : 363;
            // countID counts the cards and gives each its index and its vertical place: card 2
            // sits at y = 140.
            int countID = 0;
            foreach (X509Certificate2 x509 in StoreCertificates)
            {
                // Without a friendly name, the subject is shown with only the text CN= removed:
                // "CN=Example, O=Org" shows as "Example, O=Org".
                var labelCertName = new Label
                {
                    Text = string.IsNullOrEmpty(x509.FriendlyName) ? x509.Subject.Replace("CN=", string.Empty) : x509.FriendlyName,
                    Font = new Font(FontFamily.GenericSansSerif, 12f, FontStyle.Bold),
                    Width = widthPanel
                };
                var labelIssuer = new Label
                {
                    Text = string.Format("Emissor: {0}", x509.Issuer.Replace("CN=", string.Empty)),
                    Font = new Font(FontFamily.GenericSansSerif, 8f),
                    Width = widthPanel,
                    Height = 15,
                    Location = new Point(0, 25)
                };
                // NotBefore and NotAfter are shown as short dates in the current culture.
                var labelValidade = new Label
                {
                    Text = string.Format("Validade {0} a {1}", x509.NotBefore.ToShortDateString(), x509.NotAfter.ToShortDateString()),
                    Font = new Font(FontFamily.GenericSansSerif, 8f),
                    Width = widthPanel,
                    Location = new Point(0, 40)
                };

                // The card's name is its index in StoreCertificates, which OK reads back.
                var certificatePanel = new Panel
                {
                    Name = countID.ToString(),
                    BorderStyle = BorderStyle.FixedSingle,
                    Width = widthPanel,
                    Height = 65,
                    Location = new Point(5, 70 * countID)
                };
                certificatePanel.Controls.Add(labelCertName);
                certificatePanel.Controls.Add(labelIssuer);
                certificatePanel.Controls.Add(labelValidade);

                certificatePanel.Click += (sender, e) => SelectCertificate((Control)sender);
                // The labels cover most of the card, so each label's click hands its Parent, the
                // card, to SelectCertificate.
                foreach (Control label in certificatePanel.Controls)
                {
                    label.Click += (sender, e) => SelectCertificate(((Control)sender).Parent);
                }

                pnlCertificateContainer.Controls.Add(certificatePanel);
                countID++;
            }
        }

        private void SelectCertificate(Control panel)
        {
            // A control with no parent hands in null, and the guard then ignores the click.
            if (panel == null) return;
            int panelID = Convert.ToInt32(panel.Name);
            // Only a different card is repainted back to WhiteSmoke; Find searches the container's
            // direct children by name. Clicking the highlighted card again just paints it blue
            // once more.
            if (SelectedPanel.HasValue && SelectedPanel.Value != panelID)
            {
                var previousPanel = pnlCertificateContainer.Controls.Find(SelectedPanel.Value.ToString(), false).FirstOrDefault();
                if (previousPanel != null)
                {
                    previousPanel.BackColor = Color.WhiteSmoke;
                }
            }
            panel.BackColor = Color.LightBlue;
            SelectedPanel = panelID;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // Without a selection, a warning is shown and the dialog stays open, with Certificate
            // unchanged.
            if (SelectedPanel.HasValue)
            {
                // Certificate is set before Close, so it is available once the dialog has closed.
                Certificate = StoreCertificates[SelectedPanel.Value];
                Close();
                return;
            }
            MessageBox.Show("Nenhum certificado selecionado!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // Answering No keeps the dialog open with nothing chosen.
            if (MessageBox.Show("Ao menos um certificado deve ser selecionado. Deseja prosseguir?", "Confirmação", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                Close();
            }
        }
    }
}
