// Stand-in for the Microsoft Expression Encoder 4 SDK (live capture from a webcam), which can't
// be had here. Only the members Galnelia.Captura.WebCam calls. There is one video device, a
// camera that delivers blank (black) frames in a few usual webcam formats; its preview paints
// that blank frame into the window it is given.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Expression.Encoder.Devices;
using Microsoft.Expression.Encoder.Profiles;

namespace Microsoft.Expression.Encoder.Devices
{
    public enum EncoderDeviceType { Video, Audio }

    public class EncoderDevice
    {
        internal static readonly Size[] FormatosCamera = { new Size(320, 240), new Size(640, 480), new Size(800, 600), new Size(1280, 720) };

        public string Name { get; internal set; }
    }

    public static class EncoderDevices
    {
        public static ReadOnlyCollection<EncoderDevice> FindDevices(EncoderDeviceType tipo)
        {
            var dispositivos = new List<EncoderDevice>();
            // An audio query gives an empty list in this stub, unlike the SDK, which lists the
            // machine's audio devices.
            if (tipo == EncoderDeviceType.Video)
                dispositivos.Add(new EncoderDevice { Name = "Câmera sem imagem (stand-in)" });
            return dispositivos.AsReadOnly();
        }
    }
}

namespace Microsoft.Expression.Encoder.Profiles
{
    public class VideoProfile
    {
        public Size Size { get; set; }
        public double FrameRate { get; set; }
    }

    public class AdvancedVC1VideoProfile : VideoProfile { }
}

namespace Microsoft.Expression.Encoder.Live
{
    public class OutputFormat
    {
        public VideoProfile VideoProfile { get; set; }
    }

    public class SourceProperties
    {
        public Size Size { get; internal set; }
    }

    public class PreviewWindow
    {
        internal readonly Control Janela;

        public PreviewWindow(HandleRef janela)
        {
            Janela = janela.Wrapper as Control ?? Control.FromHandle(janela.Handle);
        }

        internal void MostrarQuadro(Size tamanho)
        {
            Janela.BackgroundImageLayout = ImageLayout.None;
            Janela.BackgroundImage = new Bitmap(tamanho.Width, tamanho.Height);
            using (var g = Graphics.FromImage(Janela.BackgroundImage)) g.Clear(Color.Black);
            Janela.Invalidate();
        }
    }

    public class LiveDeviceSource
    {
        private Size m_formato = EncoderDevice.FormatosCamera[0];

        public PreviewWindow PreviewWindow { get; set; }

        // Picks the smallest format of the camera that holds the wanted size, else the largest.
        public void PickBestVideoFormat(Size tamanho, long duracaoQuadro)
        {
            m_formato = EncoderDevice.FormatosCamera.FirstOrDefault(f => f.Width >= tamanho.Width && f.Height >= tamanho.Height);
            if (m_formato.IsEmpty) m_formato = EncoderDevice.FormatosCamera.Last();
        }

        public SourceProperties SourcePropertiesSnapshot()
        {
            return new SourceProperties { Size = m_formato };
        }

        internal void Ativar()
        {
            if (PreviewWindow != null) PreviewWindow.MostrarQuadro(m_formato);
        }
    }

    public class LiveJob : IDisposable
    {
        private readonly List<LiveDeviceSource> m_fontes = new List<LiveDeviceSource>();

        public OutputFormat OutputFormat { get; } = new OutputFormat();
        public ReadOnlyCollection<LiveDeviceSource> DeviceSources { get { return m_fontes.AsReadOnly(); } }

        /// <summary>
        /// Both device arguments are ignored here, so every source is the same blank camera, unlike
        /// the SDK, which captures from the devices passed in.
        /// </summary>
        public LiveDeviceSource AddDeviceSource(EncoderDevice video, EncoderDevice audio)
        {
            var fonte = new LiveDeviceSource();
            m_fontes.Add(fonte);
            return fonte;
        }

        public void RemoveDeviceSource(LiveDeviceSource fonte) { m_fontes.Remove(fonte); }

        public void ActivateSource(LiveDeviceSource fonte) { fonte.Ativar(); }

        /// <summary>
        /// Does nothing in this stub, unlike the SDK, which stops a running encode.
        /// </summary>
        public void StopEncoding() { }

        public void Dispose() { m_fontes.Clear(); }
    }
}
