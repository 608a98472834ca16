using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Galnelia.Captura;

namespace Galnelia.CapturaFoto
{
    /// <summary>
    /// Shows the webcam and, on "Capturar", writes foto.bmp into the program folder and exits;
    /// EstacionamentoNet waits for this program to end and then reads that file. Closing the
    /// window writes nothing, which the caller takes as a cancelled capture. The argument
    /// "inclusaobioweb" asks for a photo of at least 800x600, the minimum BioWeb takes.
    /// </summary>
    internal static class Program
    {
        [STAThread]
        private static void Main(string[] args)
        {
            bool ehBioWeb = args.Any(a => a.ToLower() == "inclusaobioweb");
            Size tamanho = ehBioWeb ? new Size(800, 600) : new Size(320, 240);

            var form = new Form { Text = "Captura de foto", ClientSize = new Size(tamanho.Width, tamanho.Height + 40), FormBorderStyle = FormBorderStyle.FixedDialog, MaximizeBox = false, StartPosition = FormStartPosition.CenterScreen };
            var pnlVIDEO = new Panel { Bounds = new Rectangle(Point.Empty, tamanho) };
            var btnCAPTURAR = new Button { Text = "Capturar", Bounds = new Rectangle(tamanho.Width - 90, tamanho.Height + 8, 80, 24), Enabled = false };
            form.Controls.AddRange(new Control[] { pnlVIDEO, btnCAPTURAR });
            form.AcceptButton = btnCAPTURAR;

            var webcam = new WebCam(tamanho, 30, pnlVIDEO);
            form.Shown += (s, e) =>
            {
                if (webcam.ListarCameras().Length == 0)
                {
                    MessageBox.Show("Nenhuma câmera encontrada", form.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    form.Close();
                    return;
                }
                webcam.PreparaCaptura(0);
                if (!webcam.ConfigurarCaptura() && ehBioWeb)
                {
                    MessageBox.Show("Resolução para cadastro não suportada pelo dispositivo", form.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    form.Close();
                    return;
                }
                webcam.IniciarCaptura();
                btnCAPTURAR.Enabled = true;
            };
            btnCAPTURAR.Click += (s, e) =>
            {
                using (Bitmap foto = webcam.TirarFoto())
                    foto.Save(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "foto.bmp"), ImageFormat.Bmp);
                form.Close();
            };
            form.FormClosed += (s, e) => webcam.PararCaptura();

            Application.Run(form);
        }
    }
}
